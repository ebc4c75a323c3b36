' Pairs a BridgePierFrame model with bitmaps at three sizes, plus one named ModelBW.
Imports System
Imports ZENLELIX.NAUtil.Common
Imports ZENLELIX.CSIAPI
Imports System.Windows.Forms

Public Class ModelListItem

  Public Model As BridgePierFrame
  Public ModelSmall As System.Drawing.Bitmap
  Public ModelLarge As System.Drawing.Bitmap
  Public ModelXLarge As System.Drawing.Bitmap
  Public ModelBW As System.Drawing.Bitmap

End Class
