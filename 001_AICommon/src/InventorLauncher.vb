' Obtains a running Inventor application object for the caller through a modal dialog, starting
' Inventor if needed. InventorApplication shows the dialog. The Load handler tries to attach to a
' running instance through the COM running object table. If that fails, it starts the executable
' named in the current user's registry. StartupTimer then polls on each tick, attaching once
' Inventor registers and setting DialogResult to OK once Ready reports true, while TimeoutTimer
' sets Cancel on its tick. The shared function turns anything but OK into an ApplicationException
' and always closes and disposes the dialog.
Imports System.Runtime.InteropServices.Marshal

<Obsolete("Nahrazeno AILauncher")> _
Public Class InventorLauncher

    ''' <summary>
    ''' Stays Nothing until GetActiveInventor succeeds; InventorApp returns whatever it holds at
    ''' that moment.
    ''' </summary>
    Private IApp As Inventor.Application

    <Obsolete("Konstruktor bude preveden na Private. Pouzijte Public Shared Function InventorApplication() As Inventor.Application")> _
   Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        IsRunning = False
    End Sub

    ''' <summary>
    ''' The Boolean argument only tells this overload apart from the public constructor and its
    ''' value is ignored; InventorApplication calls it with True.
    ''' </summary>
    Private Sub New(ByVal PrivateVersion As Boolean)

        ' Nahrazuje public Konstruktor, stejne jako pouze volani public konstruktoru
        ' je zastaralo

        InitializeComponent()
        IsRunning = False
    End Sub

    Private Sub InventorLauncher_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Start timers
        StartupTimer.Start()
        ' Both timers start as soon as the dialog loads, so the timeout covers the whole wait,
        ' including the first attach attempt below.
        TimeoutTimer.Start()
        ' Once a sec, check if inventor is running
        Try
            GetActiveInventor()

        Catch ex As Exception
            ' Inventor is not running, now check Windows registry
            Dim InvPath As String

            ' The "NULL" default makes a missing key or value produce a string that the check
            ' below rejects.
            InvPath = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\Autodesk\Inventor\Current Version", "Executable", "NULL")

            ' Start Inventor
            If InvPath IsNot Nothing AndAlso InvPath <> "NULL" Then
                Process.Start(InvPath)
            Else
                MsgBox("Inventor nelze spustit. Program neni nainstalovan, nebo je instalace poskozena.", MsgBoxStyle.Exclamation)
                ' Setting DialogResult closes the modal dialog, so ShowDialog in
                ' InventorApplication returns Cancel and the caller gets an exception.
                ResultCancel()
                GoTo Error_
            End If
            ' Wait for inventor
            StartupTimer.Start()
        End Try
Error_:
    End Sub

    Private Sub GetActiveInventor()
        ' Is inventor running (raises exception if not)
        IApp = CType(GetActiveObject("Inventor.Application"), Inventor.Application)
        IsRunning = True
    End Sub

    Public ReadOnly Property InventorApp() As Inventor.Application
        Get
            Return IApp
        End Get
    End Property

    Private Sub ResultOK()
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub ResultCancel()
        Me.DialogResult = DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Decides whether StartupTimer still tries to attach or only waits for readiness; it becomes
    ''' True only after IApp has been assigned.
    ''' </summary>
    Private IsRunning As Boolean

    Private Sub StartupTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartupTimer.Tick
        ProgressBar1.PerformStep()
        ' Attaching and the readiness check happen on separate ticks, so the dialog closes at the
        ' earliest one tick after attaching.
        If Not IsRunning Then
            ' Failures are swallowed because Inventor may still be starting up; the next tick
            ' tries again.
            Try
                GetActiveInventor()
            Catch ex As Exception
            End Try
        Else
            ' is Inventor ready?
            If IApp.Ready() Then ResultOK()
        End If
    End Sub

    Private Sub TimeoutTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimeoutTimer.Tick
        ' Cancels on the first timeout tick unless StartupTimer has already set OK and closed the
        ' dialog.
        ResultCancel()
    End Sub

    Public Shared Function InventorApplication() As Inventor.Application
        Dim i As New InventorLauncher(True)

        ' Blocks until one of the handlers sets DialogResult.
        i.ShowDialog()
        Try
            If (i.DialogResult = DialogResult.OK) Then
                InventorApplication = i.InventorApp
            Else
                Throw New ApplicationException("Inventor can not be launched")
            End If
        Catch ex As Exception
            Throw New ApplicationException("Inventor can not be launched", ex)
        Finally

            ' An exception thrown here replaces any exception already leaving the block above.
            Try
                i.Close()
                i.Dispose()
            Catch ex As Exception
                Throw New ApplicationException("Invnetor launcher closing error", ex)
            End Try
        End Try
    End Function
End Class
