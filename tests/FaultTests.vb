''' <summary>
''' Checks that the image button saves one LED_ALTIMETER_*.jpg of the window's size in the working
''' folder, and that the flight analysis of rows without a landing warns and ends the descent at the
''' last row.
''' </summary>
Public Class FaultTests

    <Fact>
    Sub ImgSavesThePictureInTheCurrentFolder()
        Ui.Run(Sub()
                   Dim form As GARVEVEL_APP = Ui.OpenForm()
                   ' The whole window on the screen: under X, CopyFromScreen throws for a part off it.
                   form.Location = Point.Empty
                   Ui.Pump(100)
                   form.Button_Image.PerformClick()
                   ' Single also fails if a picture from an earlier run is still in the folder.
                   Dim picture As String = Directory.GetFiles(Directory.GetCurrentDirectory(), "LED_ALTIMETER_*.jpg").Single()
                   Using image As Image = Image.FromFile(picture)
                       Assert.Equal(form.Size, image.Size)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Sub WithoutALandingTheDescentEndsAtTheLastRow()
        Ui.Run(Sub()
                   Dim form As GARVEVEL_APP = Ui.OpenForm()
                   Ui.OpenRows(form, Ui.Flight(25))
                   form.CheckBox_Altitude.Checked = True
                   Ui.AnswerNext("OK")
                   form.Button_Plot.PerformClick()
                   Assert.StartsWith("GARVEVEL_APP WAS UNABLE TO DETECT THE END POSITION", Ui.Said.Last())
                   Assert.Contains("Tdes=14 sec", Ui.Results(form))
                   Assert.Contains("Vdes=10.71 m/sec", Ui.Results(form))
                   Assert.Contains("Xep=50", Ui.Results(form))
               End Sub)
    End Sub

End Class
