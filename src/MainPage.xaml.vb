' Builds one app-bar button per サイト名 element in url.xml. Clicking a button sends WebBrowser1 to
' that element's url attribute. Both methods share xmldoc and rely on the elements keeping the
' same document order.
Imports System.Linq
Imports Windows.Foundation
Imports Windows.Foundation.Collections
Imports Windows.UI.Xaml
Imports Windows.UI.Xaml.Controls
Imports Windows.UI.Xaml.Data
Imports Windows.UI.Xaml.Input
Imports Windows.UI.Xaml.Media
Imports Windows.UI.Xaml.Navigation
Imports System.Xml.Linq

Partial Public NotInheritable Class MainPage
    Inherits Page
    Dim xmldoc As XElement
    Dim Index As Integer
    Public Sub New()
        InitializeComponent()
    End Sub
    Protected Overrides Sub OnNavigatedTo(e As NavigationEventArgs)
        'AppBar1を作る
        xmldoc = XElement.Load("url.xml")
        Dim content As New StackPanel
        content.Orientation = Orientation.Horizontal
        For Each item In xmldoc.Descendants("サイト名")
            Dim siteButton As New Button
            With siteButton
                .Width = 150
                .Height = 50
                .Margin = New Thickness(10)
                .Content = item.Value
                ' The Tag holds the element's zero-based position as a string: the third element
                ' gets "2".
                .Tag = Index.ToString
            End With
            Index += 1
            content.Children.Add(siteButton)
            AddHandler siteButton.Click, AddressOf Me.clickButton
        Next
        AppBar1.Content = content
    End Sub
    Private Sub clickButton(clickSender As Object, clickArgs As RoutedEventArgs)
        ' The Tag string is converted back to an Integer implicitly.
        Dim siteIndex As Integer = CType(clickSender, Button).Tag
        ' Looks up the same element by position, so each element needs a url attribute holding an
        ' absolute URI.
        WebBrowser1.Navigate(New Uri(xmldoc.Descendants("サイト名")(siteIndex).Attribute("url").Value))
    End Sub
End Class
