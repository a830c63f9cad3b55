''' <summary>
''' Gives the running Inventor, else starts a new one; either way it is made visible.
''' </summary>
Public Class AILauncher

    Public Shared Function InventorApplication() As Inventor.Application
        Dim IApp As Inventor.Application
        Try
            IApp = CType(System.Runtime.InteropServices.Marshal.GetActiveObject("Inventor.Application"), Inventor.Application)
        Catch ex As Exception
            IApp = CType(CreateObject("Inventor.Application"), Inventor.Application)
        End Try
        IApp.Visible = True
        Return IApp
    End Function

End Class
