''' <summary>
''' Options for how a view should be shown.
''' </summary>
Public Enum eViewAction
  ''' <summary>
  ''' The view should not be shown.
  ''' </summary>
  DoNotShow = 0

  ''' <summary>
  ''' The view should be shown modally.
  ''' </summary>
  ShowModal

  ''' <summary>
  ''' The view should be shown non-modally.
  ''' </summary>
  ShowNonmodal

  ''' <summary>
  ''' An uninitialized value is 0, meaning DoNotShow; NotSpecified must be assigned explicitly.
  ''' </summary>
  NotSpecified = -1
End Enum
