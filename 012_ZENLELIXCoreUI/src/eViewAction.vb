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
  ''' <summary>
  ''' No view is created; the view model only carries out its actions (as scripted).
  ''' </summary>
  NoAction = -2

  ' Other names the dialogs use for the same actions.
  Modal = ShowModal
  Nonmodal = ShowNonmodal
  Modeless = ShowNonmodal
  Show = ShowNonmodal
  Add = ShowModal
  Addnew = ShowModal
  eAdd = ShowModal
  [New] = ShowModal
  Create = ShowModal
  Edit = ShowModal
  Modify = ShowModal
  Properties = ShowModal
  View = ShowModal
  ViewOpen = ShowModal
  [ReadOnly] = ShowModal
  Settings = ShowModal
  Duplicate = ShowModal
  eDuplicate = ShowModal
  [Default] = NotSpecified
  NotDefined = NotSpecified
  NotInitialized = NotSpecified
  NotSet = NotSpecified
  Undefined = NotSpecified
  Unknown = NotSpecified
  Unset = NotSpecified
  IN_VALID_VALUE = NotSpecified
  NotOK = NotSpecified
  None = NoAction
  NoViewAction = NoAction
  NoViewActions = NoAction
  NoUseViewAction = NoAction
  ViewActionNone = NoAction
  DoNothing = NoAction
  Null = NoAction
  SaveDefault = NoAction
End Enum
