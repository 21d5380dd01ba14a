Option Explicit On 

Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Drawing.Imaging
Imports Microsoft.WindowsCE.Forms

''' <summary>
''' Backs up an installed navigation application from device memory to a folder on a storage
''' card and copies it back after a hard reset. The target folder lives on the first line of
''' \Windows\awswconfig.txt: Form1_Load creates or reads that file, the "editieren" and
''' "sichern" menu items show and persist the text box, and the backup and restore handlers
''' re-read the file so unsaved edits in the box are ignored. Both directions go through
''' RecursiveCopyFiles with overwrite on, plus a separate copy of the Start-menu shortcut. The
''' copy runs on the UI thread, so each handler calls Refresh before and after it to get the
''' wait label drawn.
''' </summary>
Public Class Form1

    Public Shared Sub Main()
        Application.Run(New Form1)
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' The first sound marks a saved path or a finished backup, the second a finished restore,
    ''' so the two outcomes sound different.
    ''' </summary>
    Private Const SoundFileName1 As String = "\Windows\Alarm1.wav"
    Private Const SoundFileName2 As String = "\Windows\Alarm3.wav"

    ''' <summary>
    ''' Holds the background image path; only ShowGrafik sets it.
    ''' </summary>
    Private sFile As String

    ''' <summary>
    ''' The dialog opens at the current text. Only OK changes the box, and the new value is not
    ''' saved until the "sichern" menu item writes it to the config file.
    ''' </summary>
    Private Sub cmdSelectDir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelectDir.Click
        Me.InputPanel1.Enabled = False
        Dim ddlg As New DirDialog(txtDir.Text)
        Dim dr As DialogResult
        dr = ddlg.ShowDialog()
        If dr = DialogResult.OK Then
            ' A fixed subfolder is added to the chosen folder, e.g. choosing \CF-Karte gives
            ' "\CF-Karte\DestinAtor 6 Backup".
            txtDir.Text = ddlg.SelectedDir.FullName & "\DestinAtor 6 Backup"
        End If
    End Sub

    ''' <summary>
    ''' The soft keyboard is turned off before anything is shown. The text box and browse button
    ''' stay hidden unless this is the first run.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.InputPanel1.Enabled = False
        If File.Exists("\Windows\awswconfig.gif") Then
            ShowGrafik()
        Else
            Me.lblkeinbild.Visible = True
        End If
        ' On the first run the designer default ("\CF-Karte\") is written as the saved path,
        ' so later handlers that read the file always find one. The editor controls are then
        ' shown so the user can change it.
        If Not File.Exists("\Windows\awswconfig.txt") Then
            Dim stream_writer As New StreamWriter("\Windows\awswconfig.txt")
            stream_writer.WriteLine(Me.txtDir.Text)
            stream_writer.Close()
            Me.txtDir.Visible = True
            Me.cmdSelectDir.Visible = True
            MsgBox("Willkommen zum Backup für DestinAtor 6 !" & vbNewLine & vbNewLine & _
            "Bitte gib den Zielpfad für die Sicherung in einem nicht flüchtigen Medium an und speichere d" & _
            "en Zielpfad über das Menü unten links.", MsgBoxStyle.Information, "Willkommen")

        Else

            Dim stream_reader As New StreamReader("\Windows\awswconfig.txt")
            Me.txtDir.Text = stream_reader.ReadLine
            stream_reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' CenterImage draws the picture at its own size, centred in the 240x295 box, with no
    ''' scaling.
    ''' </summary>
    Private Sub ShowGrafik()

        Me.sFile = "\Windows\awswconfig.gif"

        Dim backimg As Image

        backimg = New Bitmap(File.OpenRead(Me.sFile))

        PictureBox1.SizeMode = PictureBoxSizeMode.CenterImage
        PictureBox1.Image = backimg
    End Sub

    ''' <summary>
    ''' Copies a tree depth-first: every subfolder is created and copied before the files of the
    ''' current folder. Names are taken from the text after the last directory separator. For
    ''' example, "\A\B\Maps" on the device gives startPos 4 and Substring(5, 4) = "Maps".
    ''' </summary>
    Private Sub RecursiveCopyFiles(ByVal sourceDir As String, ByVal destDir As String, ByVal fRecursive As Boolean, ByVal overWrite As Boolean)
        ' create '\' terminated version of paths for ease of use later
        If Not sourceDir.EndsWith(IO.Path.DirectorySeparatorChar.ToString()) Then sourceDir &= IO.Path.DirectorySeparatorChar
        ' Both paths end in a separator so that destDir & name forms a valid child path, e.g.
        ' "\CF-Karte" becomes "\CF-Karte\".
        If Not destDir.EndsWith(IO.Path.DirectorySeparatorChar.ToString()) Then destDir &= IO.Path.DirectorySeparatorChar

        ' get folders in the current source directory (if recursive copy)
        If fRecursive Then

            ' get each folder name, loop through creating sub folders and 
            ' recursing to perform the file copy
            Dim sourceFolders() As String = IO.Directory.GetDirectories(sourceDir)
            Dim currentFolder As String
            Dim startPos As Integer
            For i As Integer = 0 To sourceFolders.GetUpperBound(0)

                startPos = sourceFolders(i).LastIndexOf(IO.Path.DirectorySeparatorChar)
                currentFolder = sourceFolders(i).Substring(startPos + 1, sourceFolders(i).Length - (startPos + 1))

                ' ensure new sub folder exists in destination
                IO.Directory.CreateDirectory(destDir & currentFolder)
                ' perform recursive call to copy files in sub folder
                RecursiveCopyFiles(sourceFolders(i), destDir & currentFolder, fRecursive, overWrite)
            Next

        End If

        ' get array of file names in source folder
        Dim sourceFiles() As String = IO.Directory.GetFiles(sourceDir)
        Dim currentFile As String
        Dim pos As Integer
        For i As Integer = 0 To sourceFiles.GetUpperBound(0)

            ' get the current file name from the source array of full file paths
            pos = sourceFiles(i).LastIndexOf(IO.Path.DirectorySeparatorChar)
            currentFile = sourceFiles(i).Substring(pos + 1, sourceFiles(i).Length - (pos + 1))

            ' copy the file (fails if file exists and overwrite not set)
            Try
                ' A first copy without overwrite. Any exception, not only "file exists", falls
                ' into the handler. With overWrite the copy is retried with overwrite, and a
                ' failure there is not caught and propagates to the caller. Without overWrite
                ' the message is shown and the loop goes on to the next file.
                IO.File.Copy(sourceFiles(i), destDir & currentFile, False)
            Catch e As Exception
                If Not overWrite Then
                    MsgBox(e.Message)
                Else
                    IO.File.Copy(sourceFiles(i), destDir & currentFile, True)
                End If
            End Try

        Next

    End Sub

    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        MsgBox("Das Tool dient dazu ein im Hauptspeicher des PDA installiertes DestinAtor 6 in den ei" & _
        "nstellbaren Zielpfad zu sichern. Damit kann man in regelmäßigen Abständen die Daten des " & _
        "DestinAtor 6 sichern und so vor dem Datenverlust durch einen Hardreset z.B. bei einem Spa" & _
        "nnungsverlust sichern. Die Sicherung kann nach einem Hardreset über das Tool wiederherges" & _
        "tellt werden.", MsgBoxStyle.OkOnly, "Info zum Programm")
    End Sub

    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        MsgBox("DestinAtor 6 Backup" & vbNewLine & "Version 1.00 - 08.03.2006" & vbNewLine & "Das Tool ist Freeware" & _
        vbNewLine & "Copyright 2006" & vbNewLine & "LANRILIN", MsgBoxStyle.Information, "Info zur Version")
    End Sub

    ''' <summary>
    ''' Reloads the saved path before showing the editor, so edits typed earlier and never saved
    ''' are discarded.
    ''' </summary>
    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        Dim stream_reader As New StreamReader("\Windows\awswconfig.txt")
        Me.txtDir.Text = stream_reader.ReadLine
        stream_reader.Close()
        Me.InputPanel1.Enabled = False
        Me.txtDir.Visible = True
        Me.cmdSelectDir.Visible = True
    End Sub

    ''' <summary>
    ''' Persists the text box as the single line of the config file, then hides the editor.
    ''' Backup and restore read this file, not the box.
    ''' </summary>
    Private Sub MenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem7.Click
        Dim stream_writer As New StreamWriter("\Windows\awswconfig.txt")
        stream_writer.WriteLine(Me.txtDir.Text)
        stream_writer.Close()
        Me.InputPanel1.Enabled = False
        Me.txtDir.Visible = False
        Me.cmdSelectDir.Visible = False

        'Sound abspielen
        Dim asound As Sound = New Sound()
        asound.Play(SoundFileName1)

    End Sub

    ''' <summary>
    ''' The editor is hidden and the form refreshed first, because the copy below blocks the UI
    ''' thread until it finishes.
    ''' </summary>
    Private Sub MenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem8.Click
        Dim Antwort As MsgBoxResult
        Me.InputPanel1.Enabled = False
        Me.txtDir.Visible = False
        Me.cmdSelectDir.Visible = False
        Me.Refresh()

        ' No backup is attempted unless the installation's Destinator.ini is present in device
        ' memory.
        If Not File.Exists("\DestinatorApps\Destinator\Destinator.ini") Then
            MsgBox("Sicherung kann nicht gestartet werden, da das DestinAtor 6 nicht im Hauptspeicher d" & _
            "es PDA gefunden werden konnte. Bitte stelle sicher, dass das DestinAtor 6 unter dem Pfa" & _
            "d '\DestinatorApps' im PDA Hauptspeicher installiert ist und starte das Tool neu.", _
            MsgBoxStyle.Exclamation, "Backup fehlgeschlagen !")
            Exit Sub
        End If

        Dim stream_reader As New StreamReader("\Windows\awswconfig.txt")
        Me.txtDir.Text = stream_reader.ReadLine
        stream_reader.Close()

        Antwort = MsgBox("Soll die Sicherung jetzt gestartet werden ?", MsgBoxStyle.YesNo, "Backup starten ?")
        If Antwort = MsgBoxResult.Yes Then

            Me.lblWarten.Visible = True
            Me.Refresh()
            Cursor.Current = Cursors.WaitCursor
            ' The installation's Destinator folder ends up as <target>\Destinator. That is
            ' exactly where restore looks for Destinator.ini.
            Call RecursiveCopyFiles("\DestinatorApps", txtDir.Text, True, True)

            If File.Exists("\Windows\Startmenü\Destinator.lnk") Then
                ' The shortcut is stored in the backup root. A restore therefore copies it to
                ' \DestinatorApps\Destinator.lnk, where the restore handler picks it up again.
                File.Copy("\Windows\Startmenü\Destinator.lnk", txtDir.Text & "\Destinator.lnk", True)
            End If
            Cursor.Current = Cursors.Default
            Me.lblWarten.Visible = False
            Me.Refresh()

            'Sound abspielen
            Dim asound As Sound = New Sound()
            asound.Play(SoundFileName1)

            Antwort = MsgBox("Die Sicherung ist abgeschlossen. Soll das Programm nun beendet werden ?", MsgBoxStyle.YesNo, "Backup abgeschlossen")
            If Antwort = MsgBoxResult.Yes Then
                Application.Exit()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Restore has two guards. A backup must exist in the target folder, and no installation
    ''' may still be present in memory, so existing data is never overwritten.
    ''' </summary>
    Private Sub MenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem9.Click
        Me.InputPanel1.Enabled = False
        Me.txtDir.Visible = False
        Me.cmdSelectDir.Visible = False
        Me.Refresh()
        Dim Antwort As MsgBoxResult
        Antwort = MsgBox("Wiederherstellung: Dabei werden die im Zielpfad gesicherten Daten wieder in den " & _
        "Hauptspeicher des PDA kopiert. Damit wird nach dem Hardreset das DestinAtor 6 wieder in" & _
        " den Ursprungspfad kopiert und kann danach wieder genutzt werden. Daten wiederherstellen" & _
        " ?", MsgBoxStyle.YesNo, "Daten wiederherstellen ?")
        If Antwort = MsgBoxResult.Yes Then

            Dim stream_reader As New StreamReader("\Windows\awswconfig.txt")
            Me.txtDir.Text = stream_reader.ReadLine
            stream_reader.Close()

            If Not File.Exists(txtDir.Text & "\Destinator\Destinator.ini") Then
                MsgBox("Zurückkopieren der Dateien nicht möglich, da im eingestellten Zielpfad kein gesicher" & _
                "tes DestinAtor 6 gefunden wurde. Kontrolliere bitte den Zielpfad. Der Vorgang wird nu" & _
                "n beendet.", _
                MsgBoxStyle.Exclamation, "Restore unmöglich !")
                Exit Sub
            End If

            If Not File.Exists("\DestinatorApps\Destinator\Destinator.ini") Then

                Me.lblWarten.Visible = True
                Me.Refresh()
                Cursor.Current = Cursors.WaitCursor
                ' The whole backup root goes back into the installation folder, including the
                ' Destinator.lnk stored there during backup.
                Call RecursiveCopyFiles(txtDir.Text, "\DestinatorApps", True, True)
                If File.Exists("\DestinatorApps\Destinator.lnk") Then
                    ' Puts the shortcut back into the Start menu, overwriting any shortcut of
                    ' the same name already there.
                    File.Copy("\DestinatorApps\Destinator.lnk", "\Windows\Startmenü\Destinator.lnk", True)
                End If
                Cursor.Current = Cursors.Default
                Me.lblWarten.Visible = False
                Me.Refresh()
                'Sound abspielen
                Dim asound As Sound = New Sound()
                asound.Play(SoundFileName2)
                Antwort = MsgBox("Die Wiederherstellung ist abgeschlossen. Soll das Programm nun beendet werden " & _
                "?", MsgBoxStyle.YesNo, "Fertig")
                If Antwort = MsgBoxResult.Yes Then
                    Application.Exit()
                End If

            Else
                MsgBox("Zurückkopieren der Dateien nicht möglich, da sich noch eine Installation des DestinA" & _
                "tor 6 im Hauptspeicher befindet. Um einen Datenverlust zu vermeiden, wird der Vorgang" & _
                " nun abgebrochen.", MsgBoxStyle.Exclamation, "Restore unmöglich !")
                Exit Sub
            End If
        End If

    End Sub

    Private Sub MenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem10.Click
        Application.Exit()
    End Sub

    ''' <summary>
    ''' Does the same as the "sichern" menu item: saves the path, hides the editor and plays the
    ''' first sound.
    ''' </summary>
    Private Sub cmdLangOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim stream_writer As New StreamWriter("\Windows\awswconfig.txt")
        stream_writer.WriteLine(Me.txtDir.Text)
        stream_writer.Close()
        Me.InputPanel1.Enabled = False
        Me.txtDir.Visible = False
        Me.cmdSelectDir.Visible = False

        'Sound abspielen
        Dim asound As Sound = New Sound()
        asound.Play(SoundFileName1)
    End Sub

End Class
