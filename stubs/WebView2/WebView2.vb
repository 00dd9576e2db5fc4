' A stand-in for the WebView2 browser: it renders nothing. It writes each navigation and each script
' to standard output, and the environment that each control is started with, so that what the program
' hands the browser can be seen.
Namespace Core
    Public Class CoreWebView2EnvironmentOptions
        Public Property AdditionalBrowserArguments As String
    End Class

    Public Class CoreWebView2Environment
        Friend oOptions As CoreWebView2EnvironmentOptions

        ''' <summary>Like the browser, which it starts first, this completes some time after the call.</summary>
        Public Shared Async Function CreateAsync(browserExecutableFolder As String, userDataFolder As String, options As CoreWebView2EnvironmentOptions) As Task(Of CoreWebView2Environment)
            Await Task.Delay(100)
            Return New CoreWebView2Environment With {.oOptions = options}
        End Function
    End Class

    Public Class CoreWebView2NavigationCompletedEventArgs
        Inherits EventArgs
    End Class
End Namespace

Namespace WinForms
    Public Class WebView2
        Inherits Control
        Implements ComponentModel.ISupportInitialize

        Private oSource As Uri

        Public Event NavigationCompleted As EventHandler(Of Core.CoreWebView2NavigationCompletedEventArgs)
        Public Property AllowExternalDrop As Boolean
        Public Property CreationProperties As Object
        Public Property DefaultBackgroundColor As Color
        Public Property ZoomFactor As Double

        Public Property Source As Uri
            Get
                Return oSource
            End Get
            Set(value As Uri)
                oSource = value
                Console.WriteLine(Name & " navigate " & value.ToString())
                RaiseEvent NavigationCompleted(Me, New Core.CoreWebView2NavigationCompletedEventArgs())
            End Set
        End Property

        ''' <summary>Prints the browser arguments of the environment; Nothing stands for the default one.</summary>
        Public Function EnsureCoreWebView2Async(environment As Core.CoreWebView2Environment) As Task
            Console.WriteLine(Name & " environment " & If(environment Is Nothing, "default", environment.oOptions?.AdditionalBrowserArguments))
            Return Task.CompletedTask
        End Function

        Public Function ExecuteScriptAsync(script As String) As Task(Of String)
            Console.WriteLine(Name & " script " & script)
            Return Task.FromResult("null")
        End Function

        Public Sub BeginInit() Implements ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace
