''' <summary>
''' Signature for handlers receiving a CancelCommandEventArgs and the event's sender.
''' </summary>
Public Delegate Sub CancelCommandEventHandler(ByVal sender As Object, ByVal args As CancelCommandEventArgs)
