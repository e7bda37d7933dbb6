''' <summary>
''' Handler signature for clipboard events, taking the sender and a ClipboardEventArgs.
''' </summary>
Public Delegate Sub cbEventHandler(ByVal sender As Object, ByVal ev As ClipboardEventArgs)
