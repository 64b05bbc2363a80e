''' <summary>
''' Signature for handlers of clipboard events carrying ClipboardEventArgs.
''' </summary>
Public Delegate Sub cbEventHandler(ByVal sender As Object, ByVal ev As ClipboardEventArgs)
