Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Ink
Imports System.Windows.Media.Animation
Imports System.Windows.Threading

Partial Public Class App
    Inherits Application
    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub Application_Startup(ByVal o As Object, ByVal e As StartupEventArgs) Handles Me.Startup
        ' Load the main control
        Me.RootVisual = New Page()
    End Sub

    Private Sub Application_Exit(ByVal o As Object, ByVal e As EventArgs) Handles Me.Exit

    End Sub

    Private Sub Application_UnhandledException(ByVal sender As Object, ByVal e As ApplicationUnhandledExceptionEventArgs) Handles Me.UnhandledException
        ' If the app is running outside of the debugger then report the exception using
        ' the browser's exception mechanism. On IE this will display it a yellow alert 
        ' icon in the status bar and Firefox will display a script error.
        If Not System.Diagnostics.Debugger.IsAttached Then

            ' NOTE: This will allow the application to continue running after an exception has been thrown
            ' but not handled. 
            ' For production applications this error handling should be replaced with something that will 
            ' report the error to the website and stop the application.
            e.Handled = True
            ' Queued on the dispatcher so reporting runs after this handler has returned.
            Deployment.Current.Dispatcher.BeginInvoke(New Action(Of ApplicationUnhandledExceptionEventArgs)(AddressOf ReportErrorToDOM), New Object() {e})
        End If
    End Sub

    Private Sub ReportErrorToDOM(ByVal e As ApplicationUnhandledExceptionEventArgs)
        ' Errors while reporting are swallowed.
        Try
            Dim errMsg As String = e.ExceptionObject.Message + e.ExceptionObject.StackTrace
            ' Backslashes are doubled first, before "\n" escapes are inserted, or those would be
            ' doubled too.
            errMsg = errMsg.Replace("\", "\\")
            ' Quotes become apostrophes so the text cannot close the script string literal; CRLF
            ' is replaced before LF and CR so each break gives one \n.
            errMsg = errMsg.Replace(""""c, "'"c).Replace(vbCrLf, "\n").Replace(vbLf, "\n").Replace(vbCr, "\n")

            System.Windows.Browser.HtmlPage.Window.Eval("throw new Error(""Unhandled Error in Silverlight 2 Application " + errMsg + """);")
        Catch ex As Exception
        End Try
    End Sub
End Class
