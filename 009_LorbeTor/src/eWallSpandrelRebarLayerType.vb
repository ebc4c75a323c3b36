''' <summary>
''' Wall spandrel rebar layer kinds exposed to COM, with values 1 to 5 equal to their dispatch IDs;
''' the names separate top and bottom totals, per-face distributed bars, ties and diagonals.
''' </summary>
<System.Runtime.InteropServices.GuidAttribute("f57a0e58-cd7d-4b90-997c-3283f99ad364")> _
Public Enum eWallSpandrelRebarLayerType
    <System.Runtime.InteropServices.DispIdAttribute(1)> Horizontal_Top_Total = 1
    <System.Runtime.InteropServices.DispIdAttribute(2)> Horizontal_Bottom_Total = 2
    <System.Runtime.InteropServices.DispIdAttribute(3)> Horizontal_Distributed_Eachface = 3
    <System.Runtime.InteropServices.DispIdAttribute(4)> Vertical_Ties_Distributed = 4
    <System.Runtime.InteropServices.DispIdAttribute(5)> Diagonal_Each = 5
End Enum
