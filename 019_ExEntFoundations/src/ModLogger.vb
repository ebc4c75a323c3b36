' Writes diagnostic logs into an ExEnt_Foundations.Log folder beside the application, creating the
' folder on demand. LogEnabled comes from the LogEnable compile constant; while it is False, both
' Log overloads return before touching the file system.
Imports System.IO
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports Microsoft.Win32

Module ModLogger

#Const LogEnable = False

#If LogEnable = True Then
  Friend ReadOnly LogEnabled As Boolean = True
#Else
  Friend ReadOnly LogEnabled As Boolean = False

#End If

  Friend Sub Log(msg As String, Optional append As Boolean = True)
    If Not LogEnabled Then Exit Sub
    Dim logPath As String = My.Application.Info.DirectoryPath + "\ExEnt_Foundations.Log\"
    If Not My.Computer.FileSystem.DirectoryExists(logPath) Then
      My.Computer.FileSystem.CreateDirectory(logPath)
    End If
    'create log 
    Dim logFile As String = logPath + "events.txt"
    ' Passing append as False truncates events.txt to this one message.
    My.Computer.FileSystem.WriteAllText(logFile, msg + vbNewLine, append)
  End Sub

  Friend Sub Log(stringType As String, memoryStream As MemoryStream)
    If Not LogEnabled Then Exit Sub

    Dim logPath As String = My.Application.Info.DirectoryPath + "\ExEnt_Foundations.Log\"
    If Not My.Computer.FileSystem.DirectoryExists(logPath) Then
      My.Computer.FileSystem.CreateDirectory(logPath)
    End If
    ' The tick count in the name gives each dump its own file instead of appending to an earlier
    ' one.
    Dim logFile As String = logPath + stringType + CStr(Now.Ticks) + ".txt"

    Dim fileStream As FileStream = New FileStream(logFile, FileMode.Create, FileAccess.Write)
    memoryStream.WriteTo(fileStream)
    fileStream.Close()
  End Sub

End Module
