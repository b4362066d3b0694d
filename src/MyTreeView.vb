''' <summary>
''' The tree of operators and network types beside the charts. fMain uses it as a plain TreeView.
''' </summary>
Public Class MyTreeView
    Inherits TreeView

    ''' <summary>
    ''' In OwnerDrawAll mode Mono draws only the text of a node the DrawNode handler leaves to the
    ''' control (DrawDefault), where Windows draws its check box too: the box is drawn here, over the
    ''' place where Mono takes a click on it (its CheckBoxLeft, 1 to 9 pixels to the right). Level 1
    ''' holds the group nodes, whose box fMain's HideCheckBox hides.
    ''' </summary>
    Protected Overrides Sub OnDrawNode(e As DrawTreeNodeEventArgs)
        MyBase.OnDrawNode(e)
        If e.DrawDefault AndAlso CheckBoxes AndAlso e.Node.Level > 1 AndAlso OnMono Then
            Dim left As Integer = e.Node.Bounds.Left + 5 - Indent - If(ImageList Is Nothing, 0, ImageList.ImageSize.Width + 3)
            CheckBoxRenderer.DrawCheckBox(e.Graphics, New Point(left - 1, e.Bounds.Top + (e.Bounds.Height - 13) \ 2),
                If(e.Node.Checked, VisualStyles.CheckBoxState.CheckedNormal, VisualStyles.CheckBoxState.UncheckedNormal))
        End If
    End Sub

End Class
