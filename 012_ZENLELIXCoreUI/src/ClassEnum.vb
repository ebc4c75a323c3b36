''' <summary>
''' ClassEnum is used to populate the ComboBoxes on the Objects Tabs.
''' In each viewmodel that uses this, you need to fill the list during the Load Event.
''' </summary>
Public Class ClassEnum
    Implements IEquatable(Of ClassEnum)
#Region " Properties "

    ''' <summary>
    ''' The text that shows up in the combobox
    ''' </summary>
    Public Property Name As String
    ''' <summary>
    ''' The value that is assigned to the combobox after selecting the name.
    ''' </summary>
    Public Property Value As Integer

#End Region 'Properties

#Region " Methods "
    Sub New()

    End Sub
    Sub New(ByVal value As Integer, ByVal name As String)
        Me.Name = name
        Me.Value = value
    End Sub
    ''' <summary>
    ''' A ComboBox with no display member or template shows ToString, so the list shows Name.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return Name
    End Function
    Overloads Function Equals(ByVal other As ClassEnum) As Boolean Implements IEquatable(Of ClassEnum).Equals
        ' Items are equal only when both Name and Value match, so the same Value with different
        ' text counts as a different item.
        Return other.Name = Name AndAlso other.Value = Value
    End Function

#End Region 'Methods

End Class
