''' <summary>
''' Keeps an undo/redo history of paired values, one of type T1 and one of type T2, held in parallel
''' stacks. AddItem makes a new pair current, pushes the previous pair onto the undo stacks and
''' empties the redo stacks. Undo and Redo move the current pair onto one side, pop the other side's
''' top into current, and then raise an event.
''' </summary>
Public Class clsUndoRedo(Of T1, T2)
    Private UndoStack As New Stack(Of T1)
    Private UndoStackCur As New Stack(Of T2)
    Private RedoStack As New Stack(Of T1)
    Private RedoStackCur As New Stack(Of T2)


    Public CurrentItem As T1
    Public CurrentCur As T2

    Public Sub Clear()
        UndoStack.Clear()
        UndoStackCur.Clear()
        RedoStack.Clear()
        RedoStackCur.Clear()
        CurrentItem = Nothing
        CurrentCur = Nothing
    End Sub
    Public Sub AddItem(ByVal item1 As T1, ByVal item2 As T2)
        ' Each value is pushed only when it is not Nothing, so after Clear the first AddItem
        ' leaves the undo stacks empty.
        If Not CurrentItem Is Nothing Then UndoStack.Push(CurrentItem)
        If Not CurrentCur Is Nothing Then UndoStackCur.Push(CurrentCur)
        CurrentItem = item1
        CurrentCur = item2
        RedoStack.Clear()
        RedoStackCur.Clear()
    End Sub

    Public Sub Undo()
        RedoStack.Push(CurrentItem)
        RedoStackCur.Push(CurrentCur)
        ' Pop throws on an empty stack, so callers check CanUndo first.
        CurrentItem = UndoStack.Pop
        CurrentCur = UndoStackCur.Pop
        RaiseEvent UndoHappened(Me, New UndoRedoEventArgs(CurrentItem))
        ' Handlers get two calls, and the second one carries the T2 value in CurrentItem.
        RaiseEvent UndoHappened(Me, New UndoRedoEventArgs(CurrentCur))

    End Sub
    Public Sub Redo()
        UndoStack.Push(CurrentItem)
        UndoStackCur.Push(CurrentCur)
        ' Pop throws on an empty stack, so callers check CanRedo first.
        CurrentItem = RedoStack.Pop
        CurrentCur = RedoStackCur.Pop
        RaiseEvent RedoHappened(Me, New UndoRedoEventArgs(CurrentItem))
        RaiseEvent RedoHappened(Me, New UndoRedoEventArgs(CurrentCur))

    End Sub

    ' - Availability info:
    Public Function CanUndo() As Boolean
        ' - If nonzero number of items on Undo Stack, can undo
        Return UndoStack.Count > 0
    End Function
    Public Function CanRedo() As Boolean
        Return RedoStack.Count > 0
    End Function

    Public Function UndoItems() As List(Of T1)
        ' A stack enumerates from the top, so the list starts with the most recent entry.
        Return UndoStack.ToList
    End Function
    Public Function RedoItems() As List(Of T1)
        Return RedoStack.ToList
    End Function

    Public Class UndoRedoEventArgs
        Inherits EventArgs
        Private _CurrentItem As Object
        Private _CurrentCur As Object
        Public ReadOnly Property CurrentItem As Object
            Get
                Return _CurrentItem
            End Get

        End Property

        Public Sub New(ByVal currentItem As Object)
            Me._CurrentItem = currentItem
        End Sub
    End Class
    Public Event UndoHappened As EventHandler(Of UndoRedoEventArgs)
    Public Event RedoHappened As EventHandler(Of UndoRedoEventArgs)
End Class
