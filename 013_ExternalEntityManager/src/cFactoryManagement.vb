' Loads an entity factory at run time from ExEnt_Foundations.dll beside the executable and keeps
' it in the shared GlobalFactory field. LoadGlobalFactory passes that fixed path and class name to
' LoadFactory. LoadFactory creates the object through its parameterless constructor, gives it the
' model and callback, and writes it back into GlobalFactory through a ByRef argument.
' GetFactoryNames lists candidate DLLs in a folder. StrCompX supplies the lenient comparison used
' for the extension check.
Imports System.IO
Imports System.Reflection
Imports BelvoTec
Imports ZENLELIX.ZenvoTia
Imports System.Environment
Imports ZenleLixExternalEntity

Public Class cFactoryManagement
    Public Shared GlobalFactory As iEntityFactory

    Const NABridgeFoundationClass As String = "cEntityFactory"
    Private Shared NABridgeFoundationFullPath As String = System.IO.Path.Combine(xApplication.ExecutableFilePath, "ExEnt_Foundations.dll")
    Public Shared Function LoadGlobalFactory(ByRef inSapModel As cSapModel, ByRef inCallBack As iCallback) As Boolean
        Dim factoryManager As New cFactoryManagement
        Return factoryManager.LoadFactory(NABridgeFoundationFullPath, NABridgeFoundationClass, GlobalFactory, inSapModel, inCallBack)
    End Function
    Private Function LoadFactory(ByVal Path As String, ByVal className As String, ByRef factory As iEntityFactory, ByRef inSapModel As cSapModel, ByRef inCallBack As iCallback) As Boolean

        Dim fullClassName As String
        Dim result As Boolean = False
        Try
            If File.Exists(Path) AndAlso StrCompX(System.IO.Path.GetExtension(Path), ".dll") Then

                If className = Nothing Then
                    Exit Try
                End If
                ' The type is looked up as the assembly file name plus the class name, so with the
                ' defaults it is ExEnt_Foundations.cEntityFactory.
                fullClassName = System.IO.Path.GetFileNameWithoutExtension(Path) & "." & className
                Dim newObject As Object = Nothing
                ' A missing type or constructor, or a failed cast below, throws an exception. The
                ' Catch reports it in message boxes and leaves result False.
                newObject = Assembly.LoadFrom(Path).GetType(fullClassName).GetConstructor(System.Type.EmptyTypes).Invoke(Nothing)
                factory = DirectCast(newObject, iEntityFactory)
                If factory Is Nothing Then
                    Exit Try
                Else
                    ' The model and callback are set only after the cast succeeds, so a True
                    ' result means both have been assigned.
                    factory.SapModel = inSapModel
                    factory.Callback = inCallBack

                End If
                result = True
            Else
                MsgBox("Could not locate assembly or invalid extension: " & Path)
            End If
        Catch ex As Exception
            MsgBox("Could not load " & fullClassName & " from " & Path)
            MsgBox(ex.Message & " ; " & ex.Source & " ; " & ex.StackTrace)
        End Try

        Return result

    End Function
    Friend Function GetFactoryNames(ByVal Path As String) As List(Of String)

        Dim result As List(Of String)
        Dim dllFiles As String()
        Try
            Dim foundationNames As New List(Of String)
            If Not Directory.Exists(Path) Then
                Exit Try
            End If

            ' Only files directly in the folder whose names contain ExEnt are counted, and the
            ' extension is dropped, so ExEnt_Foundations.dll yields ExEnt_Foundations.
            dllFiles = Directory.GetFiles(Path, "*ExEnt*.DLL", SearchOption.TopDirectoryOnly)
            For Each item In dllFiles
                foundationNames.Add(System.IO.Path.GetFileNameWithoutExtension(item))
            Next
            result = foundationNames

        Catch ex As Exception
            MsgBox(ex.Message & " " & ex.Source & " " & ex.StackTrace)
        End Try
        ' If the folder does not exist, result is never assigned and Nothing is returned instead
        ' of an empty list.
        Return result
    End Function

    Friend Function StrCompX(ByVal nameA As String, ByVal nameB As String) As Boolean

        If (nameA = Nothing) Then
            nameA = ""
        End If
        If (nameB = Nothing) Then
            nameB = ""
        End If

        ' Nothing becomes an empty string, and both sides are trimmed before a culture-invariant,
        ' case-insensitive compare, so ".DLL " matches ".dll".
        Return [String].Compare(Trim(nameA), Trim(nameB), StringComparison.InvariantCultureIgnoreCase) = 0

    End Function

End Class
