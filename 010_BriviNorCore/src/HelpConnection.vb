Imports System.IO
Imports System.Windows.Forms

Module HelpConnection

  ' Topic numbers of the foundation dialogs in the two help files (ZenleLixBridge, SAP2000); the
  ' template dialogs pass theirs as numbers (906/1203 isolated footing ... 918/1207 shaft).
  Public Enum DialogIDs
    WelcomeFoundationOptions = 904
  End Enum

  Public Enum PageIDs
    Page_GettingStartedWithFoundations = 1202
  End Enum

#Region "Help Routines"
  Public Sub SetHelp(ByRef MyForm As Form, ByRef MyHelpProvider As HelpProvider, ZenleLixBridgeHelpTopic As Integer, SAP2000HelpTopic As Integer)
    Dim HelpTopic As String
    Try
      ' The ZenleLixBridge help file takes priority; the SAP2000 file is used only when it is absent,
      ' and each file gets its own topic number.
      If (IO.File.Exists(IO.Path.Combine(My.Application.Info.DirectoryPath, "ZenleLixBridge.chm"))) Then
        MyHelpProvider.HelpNamespace = Path.Combine(My.Application.Info.DirectoryPath, "ZenleLixBridge.chm")
        HelpTopic = CStr(ZenleLixBridgeHelpTopic)
      ElseIf (IO.File.Exists(IO.Path.Combine(My.Application.Info.DirectoryPath, "SAP2000.chm"))) Then
        MyHelpProvider.HelpNamespace = Path.Combine(My.Application.Info.DirectoryPath, "SAP2000.chm")
        HelpTopic = CStr(SAP2000HelpTopic)
      Else
        ' With neither file present, or on any exception, the form simply gets no help keyword.
        Return ' no help file found
      End If
      With MyHelpProvider
        .SetHelpKeyword(MyForm, HelpTopic)
        .SetHelpNavigator(MyForm, HelpNavigator.TopicId)
      End With
    Catch ex As Exception

    End Try
  End Sub

#End Region

End Module
