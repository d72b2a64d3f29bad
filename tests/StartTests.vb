Public Class StartTests

    <Fact>
    Sub TheProgramsOwnStartOpensTheFormAndItsLoadLogsTheStart()
        Ui.Run(Sub()
                   Dim status As String = Nothing
                   Dim closer As New Timer With {.Interval = 300, .Enabled = True}
                   AddHandler closer.Tick, Sub()
                                               closer.Stop()
                                               Dim form As GARVEVEL_APP = Application.OpenForms.OfType(Of GARVEVEL_APP).Single()
                                               status = form.Label_Status.Text
                                               form.Close()
                                           End Sub
                   Dim main As Reflection.MethodInfo = GetType(GARVEVEL_APP).Assembly.EntryPoint
                   main.Invoke(Nothing, If(main.GetParameters().Length = 0, Nothing, {New String() {}}))
                   closer.Dispose()
                   Assert.Equal("", status)
                   Dim log As String() = File.ReadAllLines("temp.log")
                   Assert.Single(log)
                   Assert.StartsWith("'", log(0))
                   Assert.True(Date.Now - Date.Parse(log(0).Substring(1), New Globalization.CultureInfo("en-US")) < TimeSpan.FromMinutes(1))
               End Sub)
    End Sub

End Class
