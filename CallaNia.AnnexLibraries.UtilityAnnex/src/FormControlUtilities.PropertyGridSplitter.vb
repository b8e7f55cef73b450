Imports System.Reflection
Imports System.Windows.Forms

Partial Public Module FormControlUtilities

    Private Const NonPublicInstance As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public

    ''' <summary>
    ''' Moves the splitter between a property grid's labels and values; a width of 0 or less leaves
    ''' it where it is. The grid's own view does the move, as the framework in use names it.
    ''' </summary>
    Public Sub MoveSplitterTo(ByVal grid As PropertyGrid, ByVal labelWidth As Integer)
        Dim view As Control = GetGridView(grid)
        If view Is Nothing OrElse labelWidth <= 0 Then Return
        Dim moveSplitter As MethodInfo = view.GetType().GetMethod("MoveSplitterTo", NonPublicInstance)
        If moveSplitter IsNot Nothing Then
            moveSplitter.Invoke(view, {labelWidth})
        Else
            view.GetType().GetProperty("SplitterLocation", NonPublicInstance)?.SetValue(view, labelWidth)
        End If
    End Sub

    ''' <summary>
    ''' The width of a property grid's label column; False when the grid does not tell it.
    ''' </summary>
    Public Function TryGetLabelWidth(ByVal grid As PropertyGrid, ByRef labelWidth As Integer) As Boolean
        Dim view As Control = GetGridView(grid)
        If view Is Nothing Then Return False
        Dim widthProperty As PropertyInfo = If(view.GetType().GetProperty("InternalLabelWidth", NonPublicInstance),
                                               view.GetType().GetProperty("SplitterLocation", NonPublicInstance))
        If widthProperty Is Nothing Then Return False
        labelWidth = CInt(widthProperty.GetValue(view))
        Return labelWidth > 0
    End Function

    ''' <summary>The control of a property grid that shows its rows.</summary>
    Private Function GetGridView(ByVal grid As PropertyGrid) As Control
        Return grid.Controls.Cast(Of Control)().FirstOrDefault(Function(child) child.GetType().Name = "PropertyGridView")
    End Function

End Module
