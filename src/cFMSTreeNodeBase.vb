''' <summary>
''' Abstract tree node that requires every subclass to supply a DWFFile string.
''' </summary>
Public MustInherit Class cFMSTreeNodeBase
    Inherits TreeNode

    Public MustOverride ReadOnly Property DWFFile() As String

End Class
