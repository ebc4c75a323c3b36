' Lists predefined test models with display labels; values follow declaration order, so
' DefaultModel is 0 and Model5 is 3.
Option Strict On
Option Explicit On

Imports System.ComponentModel

''' <summary>
''' Pre-Defined Models for Testing 
''' </summary>
''' <remarks></remarks>
Public Enum eTestModels
    <Description("Default")> DefaultModel
    <Description("Model 1")> Model1
    <Description("Model 2")> Model2
    <Description("Model 3")> Model5
    <Description("Model 4")> Model6
    <Description("Model 5")> Model7
    <Description("Model 6")> Model8
End Enum
