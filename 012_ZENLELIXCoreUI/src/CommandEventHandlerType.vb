''' <summary>
''' Signature for handlers receiving a CommandEventArgs and the event's sender.
''' </summary>
Public Delegate Sub CommandEventHandler(sender As Object, args As CommandEventArgs)
