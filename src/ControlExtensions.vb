''' <summary>
''' Collects every descendant control of type T, excluding the root, by walking the tree with an
''' explicit stack instead of recursion.
''' </summary>
Module ControlExtensions
    <Runtime.CompilerServices.Extension()>
    Public Function GetChildControlsRecursive(Of T As Control)(ByVal root As Control) As IEnumerable(Of T)
        If (root Is Nothing) Then Throw New ArgumentNullException(NameOf(root))

        Dim ret As New List(Of T)()
        Dim stack As New Stack(Of Control)()

        stack.Push(root)

        Do While (stack.Count > 0)
            Dim parent As Control = stack.Pop()

            For Each child As Control In parent.Controls
                If (TypeOf child Is T) Then ret.Add(DirectCast(child, T))

                ' Children pop last-first, so the descendants of later siblings are listed before
                ' those of earlier siblings.
                stack.Push(child)
            Next child
        Loop

        Return ret
    End Function
End Module
