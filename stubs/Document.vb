' Stand-in of the CAD program's add-in API: a document, its drawings, their shapes and the selection.

Public Class Document

  Public Property CurrentDrawing As Drawing

  Public ReadOnly Property SelectionManager As New SelectionManager()

End Class

Public Enum SelectionCombineMode
  Append
End Enum

Public Class SelectionManager

  Public ReadOnly Property SelectedShapes As New SelectedShapeCollection()

  ' Append keeps what is already selected and holds each shape once.
  Public Sub SelectShape(shape As Shape, mode As SelectionCombineMode)
    If Not SelectedShapes.Any(Function(selected) selected.Shape Is shape) Then
      SelectedShapes.Add(New SelectedShape(shape))
    End If
  End Sub

End Class

Public Class SelectedShapeCollection
  Inherits ObjectModel.Collection(Of SelectedShape)
End Class

Public Class SelectedShape

  Public Sub New(shape As Shape)
    Me.Shape = shape
  End Sub

  Public ReadOnly Property Shape As Shape

End Class

Public Class Drawing

  Public Sub New(name As String)
    Me.Name = name
    Shapes = New ShapeCollection(Me)
  End Sub

  Public ReadOnly Property Name As String

  Public ReadOnly Property Shapes As ShapeCollection

End Class

Public Class ShapeCollection

  Private ReadOnly owner As Drawing
  Private ReadOnly items As New List(Of Shape)()

  Public Sub New(owner As Drawing)
    Me.owner = owner
  End Sub

  ' Host side: the drawing takes the shape and numbers its shapes 1, 2, ... as added.
  Public Sub Add(shape As Shape)
    items.Add(shape)
    shape.Number = items.Count
    shape.Drawing = owner
  End Sub

  ' Nothing gives the first shape, each shape the next in the order added, the last Nothing.
  Public Function GetNextShape(shape As Shape) As Shape
    Dim index = items.IndexOf(shape) + 1
    Return If(index < items.Count, items(index), Nothing)
  End Function

End Class

Public Class Shape

  Public Property Number As Integer

  Public Property Layer As Layer

  Public Property Drawing As Drawing

  Public ReadOnly Property Attributes As New List(Of String)()

End Class

Public Class LineShapeClass
  Inherits Shape
End Class

Public Class Layer

  Public Sub New(name As String)
    Me.Name = name
  End Sub

  Public ReadOnly Property Name As String

End Class
