' The tests share the device's folders, so they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives the main window as a user would: Form1 is created and shown on its own STA thread (Show
''' runs Form1_Load), the test clicks its menu items, and a timer answers each modal dialog in
''' turn by setting DialogResult on the open form that is not Form1, noting its title.
''' </summary>
Friend Class Driver

    Public ReadOnly Titles As New List(Of String)
    ''' <summary>Looks at each dialog before it is answered.</summary>
    Public OnDialog As Action(Of Form)
    Private ReadOnly answers As Queue(Of DialogResult)

    Public Sub New(ByVal ParamArray answers() As DialogResult)
        Me.answers = New Queue(Of DialogResult)(answers)
    End Sub

    Public Sub Run(ByVal act As Action(Of Form1))
        Dim failure As Exception = Nothing
        Dim worker As New Threading.Thread(
            Sub()
                Try
                    Dim form As Form1 = Nothing
                    Dim answered As New List(Of Form)
                    Using timer As New Timer With {.Interval = 50}
                        AddHandler timer.Tick,
                            Sub()
                                For Each dialog As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                    If dialog IsNot form AndAlso Not answered.Contains(dialog) Then
                                        answered.Add(dialog)
                                        Titles.Add(dialog.Text)
                                        If OnDialog IsNot Nothing Then OnDialog(dialog)
                                        dialog.DialogResult = If(answers.Count > 0, answers.Dequeue(), DialogResult.Cancel)
                                    End If
                                Next
                            End Sub
                        timer.Start()
                        form = New Form1()
                        Try
                            form.Show()
                            act(form)
                        Finally
                            form.Dispose()
                        End Try
                    End Using
                Catch ex As Exception
                    failure = ex
                End Try
            End Sub)
        worker.SetApartmentState(Threading.ApartmentState.STA)
        worker.Start()
        If Not worker.Join(60000) Then Throw New TimeoutException("the window did not finish")
        If failure IsNot Nothing Then Throw New Exception("the program failed", failure)
    End Sub

End Class

''' <summary>
''' Lays out the device's folders (under MONO_IOMAP=all, \ maps onto the machine's root).
''' </summary>
Friend Module Device

    Public Const SavedTarget As String = "\CF-Karte\DestinAtor 6 Backup"

    ''' <summary>
    ''' A device with \Windows\Startmenü only, and the saved target path where one is given.
    ''' </summary>
    Public Sub Reset(Optional ByVal savedPath As String = Nothing)
        For Each folder As String In {"\DestinatorApps", "\CF-Karte"}
            If Directory.Exists(folder) Then Directory.Delete(folder, True)
        Next
        For Each fileName As String In {"\Windows\awswconfig.txt", "\Windows\awswconfig.gif", "\Windows\Startmenü\Destinator.lnk"}
            File.Delete(fileName)
        Next
        Directory.CreateDirectory("\Windows\Startmenü")
        If savedPath IsNot Nothing Then File.WriteAllLines("\Windows\awswconfig.txt", {savedPath})
    End Sub

    Public Sub Put(ByVal fileName As String, ByVal text As String)
        Directory.CreateDirectory(Path.GetDirectoryName(fileName.Replace("\", Path.DirectorySeparatorChar)))
        File.WriteAllText(fileName, text)
    End Sub

    ''' <summary>An installed application: its settings, a map and its Start-menu shortcut.</summary>
    Public Sub Install(ByVal root As String, ByVal shortcut As String)
        Put(root & "\Destinator\Destinator.ini", "ini")
        Put(root & "\Destinator\Maps\a.map", "map")
        Put(shortcut, "lnk")
    End Sub

End Module
