''' <summary>
''' The tree of operators and network types beside the charts. fMain uses it as a plain TreeView.
''' </summary>
Public Class MyTreeView
    Inherits TreeView

End Class
