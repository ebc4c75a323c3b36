' Attaches help topic numbers to WPF elements and answers the Help command with them. Constructing
' an instance registers class-level handlers for ApplicationCommands.Help on every
' FrameworkElement. CanExecute reads the attached topic that matches the current program name.
' Executed passes that topic, as a number string, to the shared ShowHelpTopic callback, which must
' be assigned before help is invoked. Executed also sets WPFHelpRequested for other code to read.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input

Imports ZENLELIX.ZenvoTia

Public Class HelpProvider
    ''' <summary>
    ''' Set to True by every execution of Executed; nothing in this class resets it.
    ''' </summary>
    Public Shared WPFHelpRequested As Boolean

    Public Delegate Function CallBackShowHelpTopic(ByVal helpTopicID As String) As Boolean
    Public Shared ShowHelpTopic As CallBackShowHelpTopic

    ''' <summary>
    ''' Both properties are registered without metadata, so an element with no topic set reads the
    ''' enum's default 0. CanExecute treats that 0 as no help.
    ''' </summary>
    Public Shared ReadOnly SAP2000HelpTopicProperty As DependencyProperty = DependencyProperty.RegisterAttached("SAP2000HelpTopic", GetType(eSAP2000HelpTopic), GetType(HelpProvider))
    Public Shared ReadOnly ZENLELIXBridgeHelpTopicProperty As DependencyProperty = DependencyProperty.RegisterAttached("ZENLELIXBridgeHelpTopic", GetType(eZENLELIXBridgeHelpTopic), GetType(HelpProvider))

    Public Sub New()
        ' Inherit help context through FrameworkElements.
        CommandManager.RegisterClassCommandBinding(GetType(FrameworkElement), New CommandBinding(ApplicationCommands.Help, AddressOf Executed, AddressOf CanExecute))
    End Sub

    ''' <summary>
    ''' Only "SAP2000" and "ZENLELIXBridge" are handled; any other program name, or a topic of zero
    ''' or below, leaves CanExecute false.
    ''' </summary>
    Private Sub CanExecute(ByVal sender As Object, ByVal e As CanExecuteRoutedEventArgs)
        Dim target As FrameworkElement = TryCast(sender, FrameworkElement)
        ' Leaving CanExecute false lets the routed query continue to ancestors. The help shown
        ' therefore comes from the nearest element whose topic is 1 or more.
        If xProject.ProgramName = "SAP2000" AndAlso CInt(GetSAP2000HelpTopic(target)) > 0 Then
            e.CanExecute = True
        ElseIf xProject.ProgramName = "ZENLELIXBridge" AndAlso CInt(GetZenleLixBridgeHelpTopic(target)) > 0 Then
            e.CanExecute = True
        End If
    End Sub

    Private Sub Executed(ByVal sender As Object, ByVal e As ExecutedRoutedEventArgs)
        WPFHelpRequested = True

        If xProject.ProgramName = "SAP2000" Then
            ' The enum is converted to its integer and then to a string; for example, a topic
            ' whose value is 42 is passed as "42".
            ShowHelpTopic.Invoke(CInt(GetSAP2000HelpTopic(TryCast(sender, FrameworkElement))).ToString())
        ElseIf xProject.ProgramName = "ZENLELIXBridge" Then
            ShowHelpTopic.Invoke(CInt(GetZenleLixBridgeHelpTopic(TryCast(sender, FrameworkElement))).ToString())
        End If
    End Sub

    ''' <summary>
    ''' These are the standard attached-property accessor pairs, which WPF uses to read and write
    ''' the values on any DependencyObject.
    ''' </summary>
    Public Shared Function GetSAP2000HelpTopic(ByVal obj As DependencyObject) As eSAP2000HelpTopic
        Return CType(obj.GetValue(SAP2000HelpTopicProperty), eSAP2000HelpTopic)
    End Function

    Public Shared Sub SetSAP2000HelpTopic(ByVal obj As DependencyObject, ByVal value As eSAP2000HelpTopic)
        obj.SetValue(SAP2000HelpTopicProperty, value)
    End Sub

    Public Shared Function GetZenleLixBridgeHelpTopic(ByVal obj As DependencyObject) As eZENLELIXBridgeHelpTopic
        Return CType(obj.GetValue(ZENLELIXBridgeHelpTopicProperty), eZENLELIXBridgeHelpTopic)
    End Function

    Public Shared Sub SetZenleLixBridgeHelpTopic(ByVal obj As DependencyObject, ByVal value As eZENLELIXBridgeHelpTopic)
        obj.SetValue(ZENLELIXBridgeHelpTopicProperty, value)
    End Sub

End Class
