''' <summary>
''' Temperature scales exposed to COM; NotApplicable is 0, so each value is one less than its
''' dispatch ID.
''' </summary>
<System.Runtime.InteropServices.GuidAttribute("e030d0b7-17a4-4db5-99c5-bc8048f2dab7")> _
Public Enum eTemperature
    <System.Runtime.InteropServices.DispIdAttribute(1)> NotApplicable = 0
    <System.Runtime.InteropServices.DispIdAttribute(2)> F = 1
    <System.Runtime.InteropServices.DispIdAttribute(3)> C = 2
End Enum
