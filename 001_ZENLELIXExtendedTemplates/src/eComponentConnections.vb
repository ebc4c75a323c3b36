' Lists the connection components, each pairing a pipe with a rectangular plate, a circular plate
' or two pipe branches.
Option Strict On
Option Explicit On

Imports System.ComponentModel

''' <summary>
''' Component Connections
''' </summary>
''' <remarks></remarks>
Public Enum eComponentConnections
    <Description("Pipe and Rectangular Plate")> ConnectionPipeRectPlate
    <Description("Pipe and Circular Plate")> ConnectionPipeCirclePlate
    <Description("Pipe with Two Pipe Branches")> ConnectionPipePipe2
End Enum
