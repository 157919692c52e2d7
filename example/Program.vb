' Does the part of the CAD program, which these machines lack: opens the drawing in the text file
' named by the first argument, loads the add-in, runs the macro commands named by the further
' arguments in order, and unloads the add-in.
' Each line of the file is a shape: its kind (Line makes a line), its layer, * when selected or
' - when not, then its attributes.
Module Program

  Sub Main(args As String())
    Dim drawing As New Drawing(IO.Path.GetFileNameWithoutExtension(args(0)))
    Dim document As New Document With {.CurrentDrawing = drawing}
    For Each line In IO.File.ReadAllLines(args(0))
      Dim fields = line.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
      If fields.Length = 0 Then Continue For
      Dim shape As Shape = If(fields(0) = "Line", New LineShapeClass(), New Shape())
      shape.Layer = New Layer(fields(1))
      shape.Attributes.AddRange(fields.Skip(3))
      drawing.Shapes.Add(shape)
      If fields(2) = "*" Then document.SelectionManager.SelectShape(shape, SelectionCombineMode.Append)
    Next

    Dim addIn As New RCAddInSelectShapeVB.RootProCADApplication With {.ActiveDocument = document}
    addIn.Load()
    For Each name In args.Skip(1)
      addIn.CommandManager.RunMacroCommand(name)
    Next
    addIn.Unload()
  End Sub

End Module
