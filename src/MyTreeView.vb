''' <summary>
''' The tree of operators and network types beside the charts. fMain uses it as a plain TreeView.
''' </summary>
Public Class MyTreeView
    Inherits TreeView

    ''' <summary>
    ''' In OwnerDrawAll mode Mono draws only the text of a node the DrawNode handler leaves to the
    ''' control (DrawDefault), where Windows draws its check box too: the box is drawn here, over the
    ''' place where Mono takes a click on it (its CheckBoxLeft, 1 to 9 pixels to the right). Level 1
    ''' holds the group nodes, whose box fMain's HideCheckBox hides. The node's image (an operator's
    ''' colour swatch) is drawn here too, in the gap Mono leaves for it before the text.
    ''' </summary>
    Protected Overrides Sub OnDrawNode(e As DrawTreeNodeEventArgs)
        MyBase.OnDrawNode(e)
        If Not e.DrawDefault OrElse Not OnMono Then Exit Sub
        ' Mono places the text 3 pixels right of the image's place, the image's place right of the box's.
        Dim imageLeft As Integer = e.Node.Bounds.Left - If(ImageList Is Nothing, 0, ImageList.ImageSize.Width + 3)
        If CheckBoxes AndAlso e.Node.Level > 1 Then
            CheckBoxRenderer.DrawCheckBox(e.Graphics, New Point(imageLeft + 4 - Indent, e.Bounds.Top + (e.Bounds.Height - 13) \ 2),
                If(e.Node.Checked, VisualStyles.CheckBoxState.CheckedNormal, VisualStyles.CheckBoxState.UncheckedNormal))
        End If
        If ImageList IsNot Nothing AndAlso e.Node.ImageIndex >= 0 AndAlso e.Node.ImageIndex < ImageList.Images.Count Then
            ImageList.Draw(e.Graphics, imageLeft, e.Bounds.Top + (e.Bounds.Height - ImageList.ImageSize.Height) \ 2, e.Node.ImageIndex)
        End If
    End Sub

End Class
