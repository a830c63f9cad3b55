Imports Inventor

Namespace DocumentQuery
    ''' <summary>
    ''' Base of the document wrappers: holds the wrapped document.
    ''' </summary>
    Public Class InventorDocumentInfo

        Private oDoc As Document

        Public Sub New(ByVal oDocument As Inventor.Document)
            oDoc = oDocument
        End Sub

    End Class
End Namespace
