' Stand-in for DevComponents.AdvTree (DotNetBar's tree): a node with Tag and child Nodes.
Namespace DevComponents.AdvTree
    Public Class Node
        Public Property Tag As Object
        Public ReadOnly Property Nodes As New NodeCollection
    End Class

    Public Class NodeCollection
        Inherits System.Collections.ObjectModel.Collection(Of Node)
    End Class
End Namespace
