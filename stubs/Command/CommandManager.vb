' Stand-in of the CAD program's add-in API: the macro commands that add-ins register by name.

Namespace Command

  Public Delegate Sub MacroCommandProcedure()

  Public Class CommandManager

    Private ReadOnly commands As New Dictionary(Of String, MacroCommandProcedure)()

    Public Sub AddMacroCommand(name As String, procedure As MacroCommandProcedure)
      commands(name) = procedure
    End Sub

    ' A command is removed by the procedure it was added with.
    Public Sub RemoveMacroCommand(procedure As MacroCommandProcedure)
      For Each entry In commands
        If entry.Value.Equals(procedure) Then
          commands.Remove(entry.Key)
          Return
        End If
      Next
    End Sub

    ' Host side: the names that the CAD program offers, and running one of them.
    Public ReadOnly Property MacroCommandNames As ICollection(Of String)
      Get
        Return commands.Keys
      End Get
    End Property

    Public Sub RunMacroCommand(name As String)
      commands(name).Invoke()
    End Sub

  End Class

End Namespace
