' Stand-in of the CAD program's add-in API: the base class of an add-in, which the CAD program
' creates, hands its active document, starts and shuts down.

Public MustInherit Class ApplicationEntryPoint

  Public Property ActiveDocument As Document

  Public ReadOnly Property CommandManager As New Command.CommandManager()

  Protected MustOverride ReadOnly Property PrimaryCookie As String

  Protected Overridable Sub FinishInitialization()
  End Sub

  Protected Overridable Sub OnShutdown()
  End Sub

  ' Host side: the CAD program loads the add-in once, and unloads it when it closes.
  Public Sub Load()
    FinishInitialization()
  End Sub

  Public Sub Unload()
    OnShutdown()
  End Sub

End Class
