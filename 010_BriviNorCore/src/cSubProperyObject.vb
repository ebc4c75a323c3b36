#Region "Imports"
Imports ZENLELIX.NAUtil.Common
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.NAUtil.Gr2D
#End Region 'Imports
Public Class cSubProperyObject : Inherits ZENLELIX.NAUtil.Common.cBaseObject
#Region "Nested classes"
#End Region 'Nested classes
#Region "Event Declarations"
#End Region	'Event Declarations
#Region "Functions"
	''' <summary>
	''' Applies to every property whose category, trimmed, equals inCategory exactly
	''' (case-sensitive). True hides and False shows. The field is found ignoring case, and nothing
	''' changes if it isn't found.
	''' </summary>
	Protected Sub HidePropertyCategory(inObject As cSubProperyObject, inCategory As String, inValue As Boolean)
		If inObject IsNot Nothing Then
			Dim xPropertyCollection As ComponentModel.PropertyDescriptorCollection = ComponentModel.TypeDescriptor.GetProperties(inObject.GetType)
			For Each xProp As ComponentModel.PropertyDescriptor In xPropertyCollection
				If xProp.Category.Trim = inCategory Then
					Dim xAttrib As ComponentModel.BrowsableAttribute = xProp.Attributes(GetType(ComponentModel.BrowsableAttribute))
					Dim xField = xAttrib.GetType.GetField("Browsable", Reflection.BindingFlags.IgnoreCase Or Reflection.BindingFlags.Instance Or _
																		Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic)
					If xField IsNot Nothing Then
						xField.SetValue(xAttrib, Not inValue)
					End If
				End If
			Next
		End If
	End Sub
	''' <summary>
	''' Overwrites the display name stored in the property's DisplayNameAttribute. Any failure, such
	''' as an unknown property name, is swallowed and leaves the editor as it was.
	''' </summary>
	Protected Sub SetDisplayName(ByVal inProperty As String, ByVal inValue As String)
		Try
			Dim xProperty As ComponentModel.PropertyDescriptor = ComponentModel.TypeDescriptor.GetProperties(Me)(inProperty)
			If xProperty IsNot Nothing Then
				Dim xDisplay As ComponentModel.DisplayNameAttribute = xProperty.Attributes(GetType(ComponentModel.DisplayNameAttribute))
				Dim xDisplayNameField = ComponentModel.DisplayNameAttribute.Default.GetType.GetField("_displayName",
													  System.Reflection.BindingFlags.NonPublic Or
													  System.Reflection.BindingFlags.Instance)

				xDisplayNameField.SetValue(xDisplay, inValue)
			End If
		Catch ex As Exception
		End Try
	End Sub
	''' <summary>
	''' Here True makes the property visible, which is the opposite sense to HidePropertyCategory's
	''' inValue.
	''' </summary>
	Protected Sub SetBrowsable(ByVal inProperty As String, ByVal inValue As Boolean)
		Try
			Dim xProperty As ComponentModel.PropertyDescriptor = ComponentModel.TypeDescriptor.GetProperties(Me)(inProperty)
			If xProperty IsNot Nothing Then
				Dim xBrowsable As ComponentModel.BrowsableAttribute = xProperty.Attributes(GetType(ComponentModel.BrowsableAttribute))
				Dim xDisplayNameField = xBrowsable.GetType.GetField("browsable",
													  System.Reflection.BindingFlags.NonPublic Or
													  System.Reflection.BindingFlags.Instance)
				xDisplayNameField.SetValue(xBrowsable, inValue)
			End If
		Catch ex As Exception
		End Try
	End Sub
	''' <summary>
	''' True locks the property. Failures are swallowed silently, as in SetBrowsable.
	''' </summary>
	Protected Sub SetReadOnly(ByVal inProperty As String, ByVal inValue As Boolean)
		Try
			Dim xProperty As ComponentModel.PropertyDescriptor = ComponentModel.TypeDescriptor.GetProperties(Me)(inProperty)
			If xProperty IsNot Nothing Then
				Dim xBrowsable As ComponentModel.ReadOnlyAttribute = xProperty.Attributes(GetType(ComponentModel.ReadOnlyAttribute))
				Dim xDisplayNameField = xBrowsable.GetType.GetField("isReadOnly",
													  Reflection.BindingFlags.NonPublic Or
													  Reflection.BindingFlags.Instance)
				xDisplayNameField.SetValue(xBrowsable, inValue)
			End If
		Catch ex As Exception
		End Try
	End Sub
	''' <summary>
	''' inDisplayName is matched against the property Name, not its display caption. The property
	''' called "Name" is never checked. With no match or no cUnitAttribute, inValue is returned
	''' unchanged.
	''' </summary>
	Public Function GetValidatedDoubleValue(inDisplayName As String, inValue As Double) As Double
		Dim xCaption As String = Caption
		Dim xProperties() = Me.GetType.GetProperties
		Dim xValue As Double = inValue
		Dim xPropName As String
		For Each xProp In xProperties
			xPropName = xProp.Name
			If xPropName <> "Name" Then
				For Each xAttribe In xProp.GetCustomAttributes(True)
					If TypeOf xAttribe Is cUnitAttribute Then
						If xPropName = inDisplayName Then
							Dim xUnitAttrib As cUnitAttribute = xAttribe
							'Need to convert to internal units
							Dim xTest As Double = xApp.WorkUnits.ConvertFromDisplayToDB(inValue, xUnitAttrib.CurrentUnitsType)
							Select Case xUnitAttrib.MinimumValueCheck
								Case cUnitAttribute.eCheckMin.MustBeGtOrEq
									If xTest < xUnitAttrib.MinimumValue Then
										xValue = xApp.WorkUnits.ConvertFromDBToDisplay(xUnitAttrib.MinimumValue, xUnitAttrib.CurrentUnitsType)
									End If
								Case cUnitAttribute.eCheckMin.MustBeGt
									If xTest <= xUnitAttrib.MinimumValue Then
										' At or below a zero minimum the result is a flat 1, not
										' converted, so -5 becomes 1. Otherwise it becomes minimum
										' + 1 in database units, converted back for display.
										If xUnitAttrib.MinimumValue = 0 Then
											xValue = 1
										Else
											xValue = xApp.WorkUnits.ConvertFromDBToDisplay(xUnitAttrib.MinimumValue + 1, xUnitAttrib.CurrentUnitsType)
										End If

									End If
								Case Else
									'Nothing to be done here
							End Select
							' Both checks test the original input. A maximum clamp replaces any
							' minimum result.
							Select Case xUnitAttrib.MaximumValueCheck
								Case cUnitAttribute.eCheckMax.MustBeLt
									If xTest > xUnitAttrib.MaximumValue Then
										xValue = xApp.WorkUnits.ConvertFromDBToDisplay(xUnitAttrib.MaximumValue, xUnitAttrib.CurrentUnitsType)
									End If
								Case cUnitAttribute.eCheckMax.MustBeLtOrEq
									If xTest >= xUnitAttrib.MaximumValue Then
										xValue = xApp.WorkUnits.ConvertFromDBToDisplay(xUnitAttrib.MaximumValue, xUnitAttrib.CurrentUnitsType)
									End If
								Case Else
									'Nothing to be done here
							End Select

						End If
					End If
				Next
			End If
		Next
		Return xValue
	End Function
#End Region	'Functions
#Region "Subs"
	''' <summary>
	''' Override this function to handle setting the appropriate properties browsable
	''' </summary>
	''' <remarks></remarks>
	Friend Overridable Sub UpdateBrowsableProperties()
	End Sub
	''' <summary>
	''' Override this method to be able to do things (like update model room names) after editing.
	''' </summary>
	''' <remarks></remarks>
	Friend Overridable Sub UpdateAfterEdit()
	End Sub
		''' <summary>
	''' Override this function to provide an image of the object
	''' </summary>
	''' <param name="UseLargeImage"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Friend Overridable Function GetGrapicModel(ByVal UseLargeImage As Boolean) As cGraphicModel
		' Default is an empty model, so callers never receive Nothing.
		Return New cGraphicModel
	End Function
	''' <summary>
	''' Override this function to provide an image of the object
	''' </summary>
	''' <param name="UseLargeImage"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Friend Overridable Function GetGrapicImage(ByVal UseLargeImage As Boolean) As Drawing.Bitmap
		' Default is a blank 16x16 bitmap.
		Return New Drawing.Bitmap(16, 16)
	End Function
#End Region ' Subs
#Region "Properties"
	''' <summary>
	''' The name shown in the grid; a tab gives its parent's.
	''' </summary>
	Public Overridable Shadows Property Name As String
#End Region 'Properties
#Region "Grid value conversion"
	''' <summary>
	''' Display text of a property value; override to convert (e.g. a material GUID to its name).
	''' </summary>
	Public Overridable Function ConvertTo(ByVal PropertyName As String, ByVal PropertyValue As Object, ByVal ConvertUnits As Boolean, ByVal ShowFormatted As Boolean, Optional ByVal MyUnitsType As ZENLELIX.ZenvoTia.cDisplayUnit.eType = cDisplayUnit.eType.NoUnit) As Object
		Return PropertyValue
	End Function
	''' <summary>
	''' Property value from its display text; override to convert back.
	''' </summary>
	Public Overridable Function ConvertFrom(ByVal PropertyName As String, ByVal Value As Object, ByVal ConvertUnits As Boolean, Optional ByVal MyUnitsType As ZENLELIX.ZenvoTia.cDisplayUnit.eType = cDisplayUnit.eType.NoUnit, Optional ByVal MyEnumType As System.Type = Nothing) As Object
		Return Value
	End Function
	''' <summary>
	''' The choices of a drop-down property (cComboBoxEditor asks the grid object); none by default.
	''' </summary>
	Public Overridable Sub GetDescriptionList(ByVal PropertyName As String, ByRef DescriptionList As String(), Optional ByRef SortType As cComboBoxEditor.eSortType = cComboBoxEditor.eSortType.None)
	End Sub
#End Region 'Grid value conversion

End Class
