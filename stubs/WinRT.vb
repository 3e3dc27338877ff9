' Stand-in for the Windows Runtime host and the WinRTXamlToolkit controls: only what the app calls.
Imports System.IO
Imports Windows.ApplicationModel
Imports Windows.ApplicationModel.Activation
Imports Windows.UI.Xaml.Controls

Namespace Windows.UI.Xaml
    Public Class UIElement
    End Class

    Public Class FrameworkElement
        Inherits UIElement
        Public Width, Height As Double
        Public Margin As Thickness
        Public Tag As Object
        Friend ReadOnly Names As New Dictionary(Of String, Object)

        Public Function FindName(name As String) As Object
            Return Names.GetValueOrDefault(name)
        End Function
    End Class

    Public Structure Thickness
        Public Left, Top, Right, Bottom As Double

        Public Sub New(uniformLength As Double)
            Left = uniformLength : Top = Left : Right = Left : Bottom = Left
        End Sub
    End Structure

    Public Class RoutedEventArgs
    End Class

    Public Delegate Sub RoutedEventHandler(sender As Object, e As RoutedEventArgs)

    Public Class Window
        Public Shared ReadOnly Property Current As New Window
        Public Property Content As UIElement

        Public Sub Activate()
            For Each button In Buttons(Content)
                Console.WriteLine("button: " & button.Content.ToString())
            Next
        End Sub

        Friend Shared Function Buttons(item As Object) As IEnumerable(Of Button)
            If TypeOf item Is Button Then Return {DirectCast(item, Button)}
            If TypeOf item Is ContentControl Then Return Buttons(DirectCast(item, ContentControl).Content)
            If TypeOf item Is Panel Then Return DirectCast(item, Panel).Children.SelectMany(AddressOf Buttons)
            Return {}
        End Function
    End Class

    Public Class Application
        Public Event Suspending(sender As Object, e As SuspendingEventArgs)

        Protected Overridable Sub OnLaunched(args As LaunchActivatedEventArgs)
        End Sub

        ' The host: launches the app, clicks the buttons that input lines name, suspends at the end.
        Public Shared Sub Start(callback As Func(Of Object, Application))
            callback(Nothing).Run()
        End Sub

        Private Sub Run()
            OnLaunched(New LaunchActivatedEventArgs)
            Dim line = Console.ReadLine()
            Do While line IsNot Nothing
                For Each button In Window.Buttons(Window.Current.Content).ToList()
                    If Equals(button.Content, line) Then button.OnClick()
                Next
                line = Console.ReadLine()
            Loop
            RaiseEvent Suspending(Me, New SuspendingEventArgs)
        End Sub

        ''' <summary>
        ''' Unlike the Windows Runtime, which applies every XAML attribute, this stub only creates
        ''' each element from its namespace and tag and records x:Name; it adds child elements to
        ''' Panel children only and sets no other property.
        ''' </summary>
        Public Shared Sub LoadComponent(component As Object, resourceLocator As Uri)
            Dim root = XElement.Load(Path.Combine(AppContext.BaseDirectory, resourceLocator.AbsolutePath.TrimStart("/"c)))
            DirectCast(component, ContentControl).Content = Create(root.Elements().First(), component)
        End Sub

        Private Shared Function Create(element As XElement, component As FrameworkElement) As UIElement
            Dim space = element.Name.NamespaceName
            Dim typeName = If(space.StartsWith("using:"), space.Substring(6), "Windows.UI.Xaml.Controls") & "." & element.Name.LocalName
            Dim type = AppDomain.CurrentDomain.GetAssemblies().Select(Function(a) a.GetType(typeName)).First(Function(t) t IsNot Nothing)
            Dim item = DirectCast(Activator.CreateInstance(type), UIElement)
            Dim name = element.Attribute(XName.Get("Name", "http://schemas.microsoft.com/winfx/2006/xaml"))
            If name IsNot Nothing Then component.Names(name.Value) = item
            For Each child In element.Elements()
                DirectCast(item, Panel).Children.Add(Create(child, component))
            Next
            Return item
        End Function
    End Class
End Namespace

Namespace Windows.UI.Xaml.Controls
    Public Enum Orientation
        Vertical
        Horizontal
    End Enum

    Public Class ContentControl
        Inherits FrameworkElement
        Public Property Content As Object
    End Class

    Public Class Panel
        Inherits FrameworkElement
        Public ReadOnly Property Children As New List(Of UIElement)
    End Class

    Public Class Grid
        Inherits Panel
    End Class

    Public Class StackPanel
        Inherits Panel
        Public Property Orientation As Orientation
    End Class

    Public Class Button
        Inherits ContentControl
        Public Event Click As RoutedEventHandler

        Friend Sub OnClick()
            RaiseEvent Click(Me, New RoutedEventArgs)
        End Sub
    End Class

    Public Class Page
        Inherits ContentControl

        Protected Friend Overridable Sub OnNavigatedTo(e As Navigation.NavigationEventArgs)
        End Sub
    End Class

    Public Class Frame
        Inherits ContentControl

        ''' <summary>
        ''' Unlike the Windows Runtime, this stub ignores parameter rather than passing it to the
        ''' page's NavigationEventArgs, and always returns True.
        ''' </summary>
        Public Function Navigate(sourcePageType As Type, parameter As Object) As Boolean
            Dim page = DirectCast(Activator.CreateInstance(sourcePageType), Page)
            Content = page
            page.OnNavigatedTo(New Navigation.NavigationEventArgs)
            Return True
        End Function
    End Class
End Namespace

Namespace Windows.UI.Xaml.Navigation
    Public Class NavigationEventArgs
    End Class
End Namespace

Namespace Windows.ApplicationModel.Activation
    Public Enum ApplicationExecutionState
        NotRunning
        Terminated
    End Enum

    Public Class LaunchActivatedEventArgs
        Public Property Arguments As String
        Public Property PreviousExecutionState As ApplicationExecutionState
    End Class
End Namespace

Namespace Windows.ApplicationModel
    Public Class SuspendingEventArgs
        Public ReadOnly Property SuspendingOperation As New SuspendingOperation
    End Class

    Public Class SuspendingOperation
        Public Function GetDeferral() As SuspendingDeferral
            Return New SuspendingDeferral
        End Function
    End Class

    Public Class SuspendingDeferral
        ''' <summary>
        ''' Unlike the Windows Runtime, where Complete only ends the deferral, this stub also prints
        ''' "suspended", and the tests check for that line.
        ''' </summary>
        Public Sub Complete()
            Console.WriteLine("suspended")
        End Sub
    End Class
End Namespace

Namespace WinRTXamlToolkit.Controls
    Public Class CustomAppBar
        Inherits ContentControl
    End Class

    Public Class WebBrowser
        Inherits Windows.UI.Xaml.FrameworkElement

        Public Sub Navigate(source As Uri)
            Console.WriteLine("navigate: " & source.AbsoluteUri)
        End Sub
    End Class
End Namespace
