' Shows modal error messages for form validation failures, and walks a WPF element tree to force
' validation of data-bound properties. IsValid runs each binding's validation rules against the
' target's current value and marks failing expressions invalid so WPF shows its error styling. It
' then recurses into visual children, skipping disabled or hidden text boxes and cells in a
' DataGrid's trailing new-item row. The file also declares an enumeration base with two
' negative-valued members and a shared license-check callback slot.
Imports System.Text
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Data
Imports System.Windows.Media

Public Class Validation

    ''' <summary>
    ''' Builds three paragraphs, each pair separated by a blank line (two line feeds), and shows
    ''' them in a critical-style message box. The text names both the OK and Apply actions.
    ''' </summary>
    Public Shared Sub ShowValidationErrorMessageForTextBoxOKAndApply()
        Dim sb = New StringBuilder
        sb.Append("Validation errors exist on the form that must be fixed before OK or Apply can be executed.")
        sb.Append(ControlChars.Lf & ControlChars.Lf)
        sb.Append("Look for text boxes with a red border and a right-justified white exclamation point with a red circular background.")
        sb.Append(ControlChars.Lf & ControlChars.Lf)
        sb.Append("You can get an explanation of the error by closing this message and hovering your mouse over a text box with an error to bring up an explanatory tooltip.")
        MsgBox(sb.ToString, MsgBoxStyle.Critical, "Errors Exist")
    End Sub

    ''' <summary>
    ''' Same layout as the OK-and-Apply message, but the text names only the OK action.
    ''' </summary>
    Public Shared Sub ShowValidationErrorMessageForTextBoxOKOnly()
        Dim sb = New StringBuilder
        sb.Append("Validation errors exist on the form that must be fixed before OK can be executed.")
        sb.Append(ControlChars.Lf & ControlChars.Lf)
        sb.Append("Look for text boxes with a red border and a right-justified white exclamation point with a red circular background.")
        sb.Append(ControlChars.Lf & ControlChars.Lf)
        sb.Append("You can get an explanation of the error by closing this message and hovering your mouse over a text box with an error to bring up an explanatory tooltip.")
        MsgBox(sb.ToString, MsgBoxStyle.Critical, "Errors Exist")
    End Sub

    ''' <summary>
    ''' DataGrid variant that tells the user to look for a red cell border and a row-header mark
    ''' instead of text box adornments.
    ''' </summary>
    Public Shared Sub ShowValidationErrorMessageForDataGridCell()
        Dim sb = New StringBuilder
        sb.Append("Validation errors exist on the form that must be fixed before OK can be executed.")
        sb.Append(ControlChars.Lf & ControlChars.Lf)
        sb.Append("Look for a datagrid cell with a red border.  In most cases there will be a white exclamation point on a red background in the row header.")
        sb.Append(ControlChars.Lf & ControlChars.Lf)
        sb.Append("When there is an exclamation point in the row header you can get an explanation of the error by closing this message and hovering your mouse over the datagrid cell with an error to bring up an explanatory tooltip.")
        MsgBox(sb.ToString, MsgBoxStyle.Critical, "Error Exists")
    End Sub

    ''' <summary>
    ''' Shorter two-paragraph notice with no tooltip hint, worded as "should be fixed now" rather
    ''' than blocking an action.
    ''' </summary>
    Public Shared Sub ShowValidationErrorMessageForDataGridCellOnFormLoad()
        Dim sb = New StringBuilder
        sb.Append("Validation errors exist on the form that should be fixed now.")
        sb.Append(ControlChars.Lf & ControlChars.Lf)
        sb.Append("Look for datagrid cells with a red border.")
        MsgBox(sb.ToString, MsgBoxStyle.Critical, "Error Exists")
    End Sub

    ''' <summary>
    ''' The caller's text replaces the fixed hint paragraph, so the message can describe the
    ''' specific error.
    ''' </summary>
    Public Shared Sub ShowValidationErrorMessageForDataGridCellOnFormLoadTendonWindow(ByVal errorMessage As String)
        Dim sb = New StringBuilder
        sb.Append("Validation errors exist on the form that should be fixed now.")
        sb.Append(ControlChars.Lf & ControlChars.Lf)
        sb.Append(errorMessage)
        MsgBox(sb.ToString, MsgBoxStyle.Critical, "Error Exists")
    End Sub

#Region "IsValid"
    ''' <summary>
    ''' Returns True only when no rule fails anywhere in the subtree. A failure does not stop the
    ''' walk, so every failing binding in the tree is marked, not just the first.
    ''' </summary>
    Public Shared Function IsValid(ByVal parent As DependencyObject) As Boolean
        Dim allValid As Boolean = True

        ' Validate all the bindings on the parent and all the subcontrols.
        Dim local As LocalValueEnumerator = parent.GetLocalValueEnumerator()
        Dim i As Integer
        ' Only properties with a local value are enumerated; a binding set directly on the element
        ' counts as one, but a value coming from a style does not.
        While local.MoveNext()
            Dim entry As LocalValueEntry = local.Current
            If BindingOperations.IsDataBound(parent, entry.[Property]) Then
                Dim binding As Binding = BindingOperations.GetBinding(parent, entry.[Property])

                If binding Is Nothing = False Then
                    For Each rule As ValidationRule In binding.ValidationRules
                        ' The rule sees the target property's current value with a null culture,
                        ' not the bound source value.
                        Dim result As ValidationResult = rule.Validate(parent.GetValue(entry.[Property]), Nothing)
                        If Not result.IsValid Then
                            Dim expression As BindingExpression = BindingOperations.GetBindingExpression(parent, entry.[Property])
                            ' MarkInvalid sets the attached validation error, which makes
                            ' Validation.HasError true and shows the error template without any
                            ' source update.
                            System.Windows.Controls.Validation.MarkInvalid(expression, New ValidationError(rule, expression, result.ErrorContent, Nothing))

                            allValid = False
                        End If
                    Next
                End If

                ' Binding and MultiBinding are checked independently, so a property holding either
                ' kind is covered.
                Dim multiBinding As MultiBinding = BindingOperations.GetMultiBinding(parent, entry.[Property])

                If multiBinding Is Nothing = False Then
                    For Each rule As ValidationRule In multiBinding.ValidationRules
                        Dim result As ValidationResult = rule.Validate(parent.GetValue(entry.[Property]), Nothing)
                        If Not result.IsValid Then
                            Dim expression As MultiBindingExpression = BindingOperations.GetMultiBindingExpression(parent, entry.[Property])
                            System.Windows.Controls.Validation.MarkInvalid(expression, New ValidationError(rule, expression, result.ErrorContent, Nothing))

                            allValid = False
                        End If
                    Next
                End If
            End If
        End While

        ' Recurses depth-first over visual children and combines their results into allValid.
        For i = 0 To VisualTreeHelper.GetChildrenCount(parent) - 1
            Dim skipChild As Boolean = False
            Dim obj = VisualTreeHelper.GetChild(parent, i)

            ' Skips children of a cell whose row index is at or past Items.Count - 1 when the grid
            ' can add rows. With CanUserAddRows, that last item is the new-item placeholder. For
            ' example, with five items the row at index 4 is skipped, so the empty entry row is
            ' never reported as invalid.
            If TypeOf parent Is DataGridCell Then
                Dim objCell As DependencyObject = TryCast(parent, DataGridCell)
                Do
                    objCell = VisualTreeHelper.GetParent(objCell)
                Loop While TypeOf objCell Is DataGridRow = False
                Dim currentRow As DataGridRow = TryCast(objCell, DataGridRow)
                Dim dataGrid As DataGrid = TryCast(ItemsControl.ItemsControlFromItemContainer(currentRow), DataGrid)
                If dataGrid.CanUserAddRows Then
                    If dataGrid.ItemContainerGenerator.IndexFromContainer(currentRow) >= dataGrid.Items.Count - 1 Then
                        skipChild = True
                    End If
                End If
            End If

            If TypeOf obj Is TextBox Then
                Dim textBox As TextBox = TryCast(obj, TextBox)
                ' A disabled or hidden text box is skipped together with its whole subtree, so its
                ' rules never run.
                If Not textBox.IsEnabled OrElse Not textBox.IsVisible Then
                    skipChild = True
                End If
            End If
            If skipChild = False Then
                If Not IsValid(TryCast(obj, DependencyObject)) Then
                    allValid = False
                End If
            End If
        Next

        Return allValid
    End Function

#End Region

End Class

''' <summary>
''' Adds two members with the values -1 and -2 to the ClassEnum base.
''' </summary>
Public Class ViewEnumBase
    Inherits ClassEnum ' Base class for View-based enumerations

    Public Shared Dummy1 As New ClassEnum(-1, "Dummy1")
    Public Shared Dummy2 As New ClassEnum(-2, "Dummy2")

End Class

Public Class CoreCallBackDefinitions

    Public Delegate Function CallBackCheckMyLicense() As Boolean

    ''' <summary>
    ''' A single shared delegate that holds the license check for the whole process. It stays
    ''' Nothing until some caller assigns it.
    ''' </summary>
    Public Shared CheckMyLicense As CallBackCheckMyLicense

End Class
