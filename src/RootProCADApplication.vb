' Registers three macro commands at startup and removes them at shutdown. Each macro works on the
' active document's selection manager and reports its result in a message box. One shows the
' selected-shape count, one describes the first selected shape, and one walks the current drawing
' and adds its line shapes to the selection.
Imports System.Windows.Forms
Imports RootPro.RootProCAD
Imports RootPro.RootProCAD.Command

Partial Public Class RootProCADApplication
  Inherits RootPro.RootProCAD.ApplicationEntryPoint

  Private Sub RootProCADApplication_Startup(ByVal sender As Object, ByVal e As System.EventArgs) _
          Handles Me.Startup

    CommandManager.AddMacroCommand("図形の選択数", AddressOf MacroCommandSelectCount)
    CommandManager.AddMacroCommand("選択図形の情報", AddressOf MacroCommandSelectedInfo)
    CommandManager.AddMacroCommand("線図形の選択", AddressOf MacroCommandSelectShape)

  End Sub

  Private Sub RootProCADApplication_Shutdown(ByVal sender As Object, ByVal e As System.EventArgs) _
          Handles Me.Shutdown

    ' Each removal uses a delegate to the same method on the same instance as its registration, so
    ' .NET delegate equality matches it to the entry added at startup.
    CommandManager.RemoveMacroCommand(AddressOf MacroCommandSelectCount)
    CommandManager.RemoveMacroCommand(AddressOf MacroCommandSelectedInfo)
    CommandManager.RemoveMacroCommand(AddressOf MacroCommandSelectShape)

  End Sub

  Private Sub MacroCommandSelectCount()
    Dim seledShapes As SelectedShapeCollection

    seledShapes = Me.ActiveDocument.SelectionManager.SelectedShapes
    MessageBox.Show(CStr(seledShapes.Count) & " 個の図形が選択されています")
  End Sub

  Private Sub MacroCommandSelectedInfo()
    Dim doc As Document
    Dim seledShapes As SelectedShapeCollection
    Dim shapeCount As Integer
    Dim targetShape As Shape = Nothing
    Dim shapeInfo As String

    doc = Me.ActiveDocument
    seledShapes = doc.SelectionManager.SelectedShapes
    shapeCount = seledShapes.Count
    ' This guard is what makes Item(0) below reachable only when at least one shape is selected.
    If shapeCount = 0 Then
      MessageBox.Show("選択されている図形はありません")
    Else
      ' Only index 0 is described. With three shapes selected, the other two are ignored.
      targetShape = seledShapes.Item(0).Shape
      shapeInfo = ""
      shapeInfo = shapeInfo & "図形No : " & CStr(targetShape.Number) & ControlChars.Lf
      shapeInfo = shapeInfo & "図形型 : " & targetShape.GetType.Name & ControlChars.Lf
      shapeInfo = shapeInfo & "レイヤ : " & targetShape.Layer.Name & ControlChars.Lf
      shapeInfo = shapeInfo & "部分図 : " & targetShape.Drawing.Name & ControlChars.Lf
      shapeInfo = shapeInfo & "属性値 : " & CStr(targetShape.Attributes.Count) & ControlChars.Lf
      MessageBox.Show(shapeInfo)
    End If

  End Sub

  Private Sub MacroCommandSelectShape()
    Dim doc As Document
    Dim curDrawing As Drawing
    Dim seledShapes As SelectedShapeCollection
    Dim targetShape As Shape
    Dim i As Integer

    doc = Me.ActiveDocument
    curDrawing = doc.CurrentDrawing
    seledShapes = doc.SelectionManager.SelectedShapes
    targetShape = Nothing
    i = 0
    ' The walk starts from Nothing, and the loop below ends once GetNextShape returns Nothing.
    targetShape = curDrawing.Shapes.GetNextShape(targetShape)
    Do While Not targetShape Is Nothing
      ' The match is on the exact runtime type name, so shapes of any other type name are skipped.
      If targetShape.GetType.Name = "LineShapeClass" Then
        ' Append keeps earlier selections, and i counts only lines added here. With 5 lines and 2
        ' circles in the drawing, 5 is reported.
        doc.SelectionManager.SelectShape(targetShape, SelectionCombineMode.Append)
        i = i + 1
      End If
      targetShape = curDrawing.Shapes.GetNextShape(targetShape)
    Loop

    MessageBox.Show(CStr(i) & " の図形を選択しました")

  End Sub

End Class
