''' <summary>
''' These tests cover editing the target path. MenuItem6 reloads the saved path into the box and
''' shows the editor. cmdSelectDir opens the folder dialog "Ordnerauswahl", and the box changes only
''' on OK. MenuItem7 writes the box to awswconfig.txt and hides the editor. A last test checks that
''' a picture at \Windows\awswconfig.gif is shown at start.
''' </summary>
Public Class TargetPathTests

    <Fact>
    Public Sub EditierenDiscardsAnUnsavedEditAndShowsTheEditor()
        Device.Reset(SavedTarget)
        Dim driver As New Driver()
        driver.Run(Sub(form)
                       form.txtDir.Text = "\unsaved"
                       form.MenuItem6.PerformClick()
                       Assert.Equal(SavedTarget, form.txtDir.Text)
                       Assert.True(form.txtDir.Visible)
                       Assert.True(form.cmdSelectDir.Visible)
                   End Sub)
    End Sub

    <Fact>
    Public Sub FolderDialogOpensAtTheBoxAndOnlyAuswaehlenSetsIt()
        ' A saved path ending in a backslash names an existing folder, so the dialog can open
        ' there.
        Device.Reset("\CF-Karte\Sub\")
        Directory.CreateDirectory("\CF-Karte\Sub")
        Dim opened As IO.DirectoryInfo = Nothing
        Dim chosen As New Driver(DialogResult.OK)
        ' OnDialog reads SelectedDir before OK is set, which captures the folder the dialog opened
        ' at.
        chosen.OnDialog = Sub(dialog) opened = CType(dialog, DirDialog).SelectedDir
        chosen.Run(Sub(form)
                       form.MenuItem6.PerformClick()
                       form.cmdSelectDir.PerformClick()
                       Assert.Equal(New IO.DirectoryInfo("\CF-Karte\Sub").FullName, opened.FullName)
                       ' On OK the box gets the chosen folder's full path with "\DestinAtor 6
                       ' Backup" appended; \CF-Karte\Sub becomes its full path followed by that
                       ' suffix.
                       Assert.Equal(opened.FullName & "\DestinAtor 6 Backup", form.txtDir.Text)
                   End Sub)
        Assert.Equal({"Ordnerauswahl"}, chosen.Titles)

        Dim cancelled As New Driver(DialogResult.Cancel)
        cancelled.Run(Sub(form)
                          form.MenuItem6.PerformClick()
                          form.cmdSelectDir.PerformClick()
                          ' Cancel leaves the saved text in the box exactly as it was, trailing
                          ' backslash included.
                          Assert.Equal("\CF-Karte\Sub\", form.txtDir.Text)
                      End Sub)
    End Sub

    <Fact>
    Public Sub SichernSavesTheBoxAndHidesTheEditor()
        Device.Reset(SavedTarget)
        Dim driver As New Driver()
        driver.Run(Sub(form)
                       form.MenuItem6.PerformClick()
                       form.txtDir.Text = "\CF-Karte\Neu"
                       form.MenuItem7.PerformClick()
                       Assert.False(form.txtDir.Visible)
                       Assert.False(form.cmdSelectDir.Visible)
                   End Sub)
        ' The box text is saved as the file's only line.
        Assert.Equal({"\CF-Karte\Neu"}, File.ReadAllLines("\Windows\awswconfig.txt"))
    End Sub

    <Fact>
    Public Sub StartShowsTheBackgroundPicture()
        Device.Reset(SavedTarget)
        ' A 20x10 GIF is written where the program reads its picture; the test expects that size,
        ' centred, with lblkeinbild hidden, unlike the first start with no picture.
        Using picture As New Bitmap(20, 10), gif As Stream = File.Create("\Windows\awswconfig.gif")
            picture.Save(gif, Imaging.ImageFormat.Gif)
        End Using
        Dim driver As New Driver()
        driver.Run(Sub(form)
                       Assert.Equal(New Size(20, 10), form.PictureBox1.Image.Size)
                       Assert.Equal(PictureBoxSizeMode.CenterImage, form.PictureBox1.SizeMode)
                       Assert.False(form.lblkeinbild.Visible)
                   End Sub)
    End Sub

End Class
