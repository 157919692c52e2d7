' Each job of the add-in, started as the CAD program starts it, with its macro commands run by name.
' The message box that a command shows is its result: it is read and closed while it shows.
Public Class RootProCADApplicationTests

  Private ReadOnly drawing As New Drawing("図面1")
  Private ReadOnly document As New Document With {.CurrentDrawing = drawing}
  Private ReadOnly addIn As New RCAddInSelectShapeVB.RootProCADApplication With {.ActiveDocument = document}

  ''' <summary>
  ''' Each added shape gets the layer 外形, and the drawing numbers it by the order it was added.
  ''' </summary>
  Private Function AddShape(shape As Shape, selected As Boolean) As Shape
    shape.Layer = New Layer("外形")
    drawing.Shapes.Add(shape)
    If selected Then document.SelectionManager.SelectShape(shape, SelectionCombineMode.Append)
    Return shape
  End Function

  ''' <summary>
  ''' A command's message box blocks RunMacroCommand, so the timer is started first; its 50 ms ticks
  ''' still run while the box shows, find the form with a private msgbox_text field, keep its text
  ''' and close it. Nothing is returned if no such form showed.
  ''' </summary>
  Private Function ShownMessage(commandName As String) As String
    Dim message As String = Nothing
    Using timer As New Timer With {.Interval = 50}
      AddHandler timer.Tick,
        Sub()
          For Each form As Form In Application.OpenForms
            Dim field = form.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            If field IsNot Nothing Then
              message = CStr(field.GetValue(form))
              form.Close()
              Exit For
            End If
          Next
        End Sub
      timer.Start()
      addIn.Load()
      addIn.CommandManager.RunMacroCommand(commandName)
      ' Unload removes the commands, so a later call can load the same add-in again.
      addIn.Unload()
    End Using
    Return message
  End Function

  <Fact>
  Public Sub StartRegistersTheThreeCommandsAndShutdownRemovesThem()
    addIn.Load()
    Assert.Equal({"図形の選択数", "選択図形の情報", "線図形の選択"}, addIn.CommandManager.MacroCommandNames)
    addIn.Unload()
    Assert.Empty(addIn.CommandManager.MacroCommandNames)
  End Sub

  <Fact>
  Public Sub SelectCountShowsHowManyShapesAreSelected()
    AddShape(New LineShapeClass(), True)
    AddShape(New Shape(), False)
    AddShape(New Shape(), True)
    ' Two of the three shapes are selected.
    Assert.Equal("2 個の図形が選択されています", ShownMessage("図形の選択数"))
  End Sub

  <Fact>
  Public Sub SelectedInfoShowsTheFirstSelectedShapeOrThatNoneIs()
    AddShape(New Shape(), False)
    ' The only shape is unselected, so the no-selection message shows.
    Assert.Equal("選択されている図形はありません", ShownMessage("選択図形の情報"))
    AddShape(New LineShapeClass(), True).Attributes.AddRange({"材質=SS400", "板厚=9"})
    AddShape(New Shape(), True)
    ' The unselected shape was added first, so the first selected shape is number 2, with two
    ' attributes.
    Assert.Equal("図形No : 2" & vbLf & "図形型 : LineShapeClass" & vbLf & "レイヤ : 外形" & vbLf &
                 "部分図 : 図面1" & vbLf & "属性値 : 2" & vbLf, ShownMessage("選択図形の情報"))
  End Sub

  <Fact>
  Public Sub SelectShapeAppendsEveryLineOfTheCurrentDrawing()
    AddShape(New LineShapeClass(), True)
    AddShape(New Shape(), True)
    AddShape(New LineShapeClass(), False)
    Assert.Equal("2 の図形を選択しました", ShownMessage("線図形の選択"))
    ' Both lines count as found, but the already selected line is held once, so 2 + 1 = 3.
    Assert.Equal(3, document.SelectionManager.SelectedShapes.Count)
  End Sub

End Class
