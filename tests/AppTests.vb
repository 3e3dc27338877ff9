Imports System.IO
Imports Xunit

Public Class AppTests
    ' Starts the built app in a folder of its own with this url.xml, types the input and returns what it prints.
    Private Shared Function Run(input As String) As String()
        ' Each run gets a fresh temporary folder as its working directory, so one test's url.xml
        ' cannot leak into another.
        Dim folder = Directory.CreateTempSubdirectory().FullName
        ' The second site sits inside a nested g element, and the first test expects its button
        ' between the other two.
        File.WriteAllText(Path.Combine(folder, "url.xml"),
            "<r><サイト名 url='https://one.example/'>一</サイト名><g><サイト名 url='https://two.example/b'>二</サイト名></g>" &
            "<サイト名 url='https://three.example/'>三</サイト名></r>")
        Dim start As New ProcessStartInfo("dotnet", Path.Combine(AppContext.BaseDirectory, "Win8WinRTXamlToolkitWebbrowserCu.dll")) With {
            .WorkingDirectory = folder, .RedirectStandardInput = True, .RedirectStandardOutput = True,
            .StandardInputEncoding = New Text.UTF8Encoding(False), .StandardOutputEncoding = Text.Encoding.UTF8}
        Using app = Process.Start(start)
            app.StandardInput.Write(input)
            ' Closing input makes the host's ReadLine return Nothing, which ends its loop and
            ' raises Suspending; otherwise ReadToEnd would wait forever.
            app.StandardInput.Close()
            Dim output = app.StandardOutput.ReadToEnd()
            app.WaitForExit()
            Directory.Delete(folder, True)
            Return output.Split(Environment.NewLine, StringSplitOptions.RemoveEmptyEntries)
        End Using
    End Function

    <Fact>
    Public Sub LaunchShowsOneButtonPerSiteInDocumentOrderAndSuspendsAtTheEnd()
        Assert.Equal({"button: 一", "button: 二", "button: 三", "suspended"}, Run(""))
    End Sub

    <Fact>
    Public Sub ClickingButtonsOpensEachSitesOwnAddress()
        ' The clicks come in the order 二 then 一, and the expected navigations follow that click
        ' order rather than document order.
        Dim output = Run("二" & vbLf & "一" & vbLf)
        Assert.Equal({"navigate: https://two.example/b", "navigate: https://one.example/"},
                     output.Where(Function(line) line.StartsWith("navigate: ")))
    End Sub
End Class
