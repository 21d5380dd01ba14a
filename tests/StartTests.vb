''' <summary>
''' These tests check start-up: without awswconfig.txt a welcome dialog opens, the path editor and
''' the no-picture label show, and a default path is saved; with the file present, its path is
''' loaded and the editor stays hidden. They also check both info menu items and the item that
''' closes the program.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub FirstStartSavesTheDefaultPathAndALaterStartReadsIt()
        Device.Reset()
        ' The single OK answers the welcome dialog.
        Dim first As New Driver(DialogResult.OK)
        first.Run(Sub(form)
                      Assert.True(form.txtDir.Visible)
                      Assert.True(form.cmdSelectDir.Visible)
                      Assert.True(form.lblkeinbild.Visible)
                  End Sub)
        Assert.Equal({"Willkommen"}, first.Titles)
        ' The default path is saved with a trailing backslash, unlike SavedTarget.
        Assert.Equal({"\CF-Karte\"}, File.ReadAllLines("\Windows\awswconfig.txt"))

        Device.Reset(SavedTarget)
        ' With no answers queued, any dialog would be cancelled and recorded, so an empty title
        ' list proves that none opened.
        Dim later As New Driver()
        later.Run(Sub(form)
                      Assert.Equal(SavedTarget, form.txtDir.Text)
                      Assert.False(form.txtDir.Visible)
                      Assert.False(form.cmdSelectDir.Visible)
                  End Sub)
        Assert.Empty(later.Titles)
    End Sub

    <Fact>
    Public Sub InformationShowsProgramAndVersion()
        Device.Reset(SavedTarget)
        Dim driver As New Driver(DialogResult.OK, DialogResult.OK)
        driver.Run(Sub(form)
                       form.MenuItem3.PerformClick()
                       form.MenuItem4.PerformClick()
                   End Sub)
        Assert.Equal({"Info zum Programm", "Info zur Version"}, driver.Titles)
    End Sub

    <Fact>
    Public Sub BeendenClosesTheProgram()
        Device.Reset(SavedTarget)
        Dim driver As New Driver()
        driver.Run(Sub(form)
                       form.MenuItem10.PerformClick()
                       Assert.False(form.Visible)
                       ' No form is left open after MenuItem10, so the timer has nothing left to
                       ' answer.
                       Assert.Empty(Application.OpenForms)
                   End Sub)
    End Sub

End Class
