''' <summary>
''' The split area of fMain: the charts in Panel1, the option tree in Panel2. isClosePanel2 hides
''' Panel2 or shows it SizePanel2 pixels wide. SizePanel2 only grows: the tree's AfterExpand passes
''' the tree's own width, which is the panel's less the group box and margins around the tree, so
''' taking a smaller value would narrow the panel on every expand.
''' </summary>
Public Class SpContainerExt
    Inherits SplitContainer

    Private bClosePanel2 As Boolean
    Private iSizePanel2 As Integer

    Public Property SplitToLeft As Integer

    Public Property SizePanel2 As Integer
        Get
            Return iSizePanel2
        End Get
        Set(value As Integer)
            iSizePanel2 = Math.Max(iSizePanel2, value)
            ArrangePanel2()
        End Set
    End Property

    Public Property isClosePanel2 As Boolean
        Get
            Return bClosePanel2
        End Get
        Set(value As Boolean)
            bClosePanel2 = value
            ArrangePanel2()
        End Set
    End Property

    Protected Overrides Sub OnSizeChanged(e As EventArgs)
        MyBase.OnSizeChanged(e)
        ArrangePanel2()
    End Sub

    Private Sub ArrangePanel2()
        Me.Panel2Collapsed = bClosePanel2
        If bClosePanel2 Then Exit Sub
        ' While the designer is still setting the sizes the distance may not fit yet: it is set
        ' again when the size is final.
        Dim distance As Integer = Me.Width - Me.SplitterWidth - iSizePanel2
        If distance > Me.Panel1MinSize AndAlso distance < Me.Width - Me.SplitterWidth - Me.Panel2MinSize Then
            Me.SplitterDistance = distance
        End If
    End Sub

End Class
