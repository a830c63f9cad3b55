' Holds an assembly with its definition typed as a weldment; if that cast fails, the constructor
' shows a message and continues with the definition field left as Nothing.
Imports Inventor

Namespace DocumentQuery
    Public Class InventorWeldmentInfo
        Inherits InventorModelDocInfo

        Private oWAsm As AssemblyDocument
        Private oWCompDef As WeldmentComponentDefinition

        Public Sub New(ByVal Weldment As Inventor.AssemblyDocument)
            MyBase.New(Weldment)
            Try
                oWAsm = Weldment
                oWCompDef = oWAsm.ComponentDefinition

            Catch ex As Exception
                MsgBox("Soucast neni prevedena na plech")

            End Try
        End Sub

    End Class
End Namespace
