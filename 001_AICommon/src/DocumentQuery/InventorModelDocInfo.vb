Imports Inventor

Namespace DocumentQuery
    ''' <summary>
    ''' Base of the part and assembly wrappers.
    ''' </summary>
    Public Class InventorModelDocInfo
        Inherits InventorDocumentInfo

        Public Sub New(ByVal oModelDocument As Inventor.Document)
            MyBase.New(oModelDocument)
        End Sub

    End Class
End Namespace
