' R1, R6, R10: the main window's start, the remembered mode and the iterations option.
Public Class StartTests

    <Fact>
    Public Sub MainWindowTitleNamesTheDocumentAndVersion()
        ' Sets the version shown in the title.
        TestHost.UseProgramVersion()
        Dim File As String = TestHost.TempFile("rest")
        Dim Saved As New Document(New TestHost With {.SaveFilename = File})
        Saved.FileDocument.NewFile()
        Saved.FileDocument.Save()
        ' ParamInitialFilename is opened when the window is shown.
        Using Opened As New frmMain With {.ParamInitialFilename = File}
            Opened.Show()
            Assert.Equal(IO.Path.GetFileNameWithoutExtension(File) & " - REST 2009 V2.0.0", Opened.Text)
        End Using
        Using Untitled As New frmMain
            Untitled.Show()
            Assert.Equal("Untitled Document - REST 2009 V2.0.0", Untitled.Text)
        End Using
        ' A file that cannot be opened is reported, and the window starts untitled; the timer
        ' answers the message.
        Using Missing As New frmMain With {.ParamInitialFilename = TestHost.TempFile("rest")}, Closer As New Timer With {.Interval = 100, .Enabled = True}
            AddHandler Closer.Tick, Sub()
                                        ' Copied with ToArray because closing a form changes
                                        ' Application.OpenForms during the loop.
                                        For Each Open As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                                            If Open.Modal Then Open.Close()
                                        Next
                                    End Sub
            Missing.Show()
            Assert.Equal("Untitled Document - REST 2009 V2.0.0", Missing.Text)
        End Using
    End Sub

    <Fact>
    Public Sub NewDocumentTakesTheRememberedMode()
        ' The default mode is a stored setting, so it is restored in Finally whatever the asserts
        ' do.
        Dim Remembered As Globals.RESTMode = GetDefaultMode()
        Try
            SetDefaultMode(Globals.RESTMode.REST_RG)
            Assert.Equal(Globals.RESTMode.REST_RG, New Document(New TestHost).Genes.Mode)
            SetDefaultMode(Globals.RESTMode.REST_Standard)
            Assert.Equal(Globals.RESTMode.REST_Standard, New Document(New TestHost).Genes.Mode)
        Finally
            SetDefaultMode(Remembered)
        End Try
    End Sub

    <Fact>
    Public Sub OptionsStoreTheIterationsAndWarnAboveTheLimit()
        Dim Remembered As String = GetIterations()
        Try
            ' 2000 loads without the warning, and 7000 shows it, so the warning limit lies between
            ' them.
            SetIterations("2000")
            Using Options As New frmOptions
                Options.Show()
                ' The controls are private to the form and are found by name, searching nested
                ' containers.
                Dim Iterations As NumericUpDown = CType(Options.Controls.Find("numIterations", True)(0), NumericUpDown)
                Dim Warning As Control = Options.Controls.Find("lblWarning", True)(0)
                Assert.Equal(2000D, Iterations.Value)
                Assert.False(Warning.Visible)
                Iterations.Value = 7000
                Assert.True(Warning.Visible)
                CType(Options.Controls.Find("cmdOK", True)(0), Button).PerformClick()
                Assert.Equal(DialogResult.OK, Options.DialogResult)
            End Using
            ' OK stored the new count.
            Assert.Equal("7000", GetIterations())
        Finally
            ' Restores the stored count for later tests.
            SetIterations(Remembered)
        End Try
    End Sub

End Class
