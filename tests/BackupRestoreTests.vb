''' <summary>
''' Each test checks the backup (MenuItem8) and restore (MenuItem9) menu items against folders laid
''' out by Device, with the saved target written to awswconfig.txt by Device.Reset. A Driver answers
''' each dialog from its queue in order, and the test then checks the dialog titles and file
''' contents. Device.Install writes the texts "ini", "map" and "lnk", so reading a copied file shows
''' which source reached which place.
''' </summary>
Public Class BackupRestoreTests

    <Fact>
    Public Sub BackupCopiesTheTreeAndShortcutAndOverwritesOlderCopies()
        Device.Reset(SavedTarget)
        Device.Install("\DestinatorApps", "\Windows\Startmenü\Destinator.lnk")
        ' Yes confirms the backup prompt and No answers the completion message; the titles show
        ' that exactly these two dialogs opened.
        Dim first As New Driver(DialogResult.Yes, DialogResult.No)
        first.Run(Sub(form) form.MenuItem8.PerformClick())
        Assert.Equal({"Backup starten ?", "Backup abgeschlossen"}, first.Titles)
        Assert.Equal("ini", File.ReadAllText(SavedTarget & "\Destinator\Destinator.ini"))
        Assert.Equal("map", File.ReadAllText(SavedTarget & "\Destinator\Maps\a.map"))
        Assert.Equal("lnk", File.ReadAllText(SavedTarget & "\Destinator.lnk"))

        ' The source changes after the first backup, so the second run proves that existing copies
        ' are replaced rather than skipped.
        File.WriteAllText("\DestinatorApps\Destinator\Maps\a.map", "newer map")
        Dim second As New Driver(DialogResult.Yes, DialogResult.No)
        second.Run(Sub(form) form.MenuItem8.PerformClick())
        Assert.Equal("newer map", File.ReadAllText(SavedTarget & "\Destinator\Maps\a.map"))
    End Sub

    <Fact>
    Public Sub RestoreCopiesTheBackupBack()
        Device.Reset(SavedTarget)
        ' The backup is laid out as a backup run leaves it, with the shortcut beside the tree;
        ' after Reset there is no \DestinatorApps folder for the restore to meet.
        Device.Install(SavedTarget, SavedTarget & "\Destinator.lnk")
        Dim driver As New Driver(DialogResult.Yes, DialogResult.No)
        driver.Run(Sub(form) form.MenuItem9.PerformClick())
        Assert.Equal({"Daten wiederherstellen ?", "Fertig"}, driver.Titles)
        Assert.Equal("ini", File.ReadAllText("\DestinatorApps\Destinator\Destinator.ini"))
        Assert.Equal("map", File.ReadAllText("\DestinatorApps\Destinator\Maps\a.map"))
        Assert.Equal("lnk", File.ReadAllText("\Windows\Startmenü\Destinator.lnk"))
    End Sub

    <Fact>
    Public Sub GuardsCopyNothing()
        ' No installation: no backup.
        Device.Reset(SavedTarget)
        ' There is only one answer because failure is expected without a confirmation prompt; any
        ' further dialog would get Cancel and add a title.
        Dim backup As New Driver(DialogResult.OK)
        backup.Run(Sub(form) form.MenuItem8.PerformClick())
        Assert.Equal({"Backup fehlgeschlagen !"}, backup.Titles)
        Assert.False(Directory.Exists(SavedTarget))

        ' No backup at the saved target: no restore, even with an unsaved edit in the box that
        ' names a folder holding one.
        Device.Install("\CF-Karte\Elsewhere", "\CF-Karte\Elsewhere\Destinator.lnk")
        Dim noBackup As New Driver(DialogResult.Yes, DialogResult.OK)
        noBackup.Run(Sub(form)
                         ' The box is changed but not saved with MenuItem7, so a failed restore
                         ' shows that the path saved in awswconfig.txt is used, not the box.
                         form.txtDir.Text = "\CF-Karte\Elsewhere"
                         form.MenuItem9.PerformClick()
                     End Sub)
        Assert.Equal({"Daten wiederherstellen ?", "Restore unmöglich !"}, noBackup.Titles)
        Assert.False(Directory.Exists("\DestinatorApps"))

        ' An installation still present: nothing overwritten.
        Device.Install(SavedTarget, SavedTarget & "\Destinator.lnk")
        ' The installed settings file gets text that differs from the backup's "ini", so finding
        ' it unchanged proves nothing was overwritten.
        Device.Put("\DestinatorApps\Destinator\Destinator.ini", "installed")
        Dim installed As New Driver(DialogResult.Yes, DialogResult.OK)
        installed.Run(Sub(form) form.MenuItem9.PerformClick())
        Assert.Equal({"Daten wiederherstellen ?", "Restore unmöglich !"}, installed.Titles)
        Assert.Equal("installed", File.ReadAllText("\DestinatorApps\Destinator\Destinator.ini"))
        ' The map is still missing, which shows that the restore copied nothing at all, not just
        ' that it skipped overwriting.
        Assert.False(File.Exists("\DestinatorApps\Destinator\Maps\a.map"))
    End Sub

End Class
