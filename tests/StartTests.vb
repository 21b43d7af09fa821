''' <summary>
''' Checks the main window at start (visible, no rows, status Ready, title GarleVik) and that the
''' About menu item opens a visible About window. Also checks that running the exe with doassoc
''' writes the file association. That test deletes both registry keys first and gives the child a
''' minute to exit. It then expects .mdws to name MediaweesPlaylist, whose open command is the
''' quoted exe, a quoted %1 and a trailing space.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub StartShowsAnEmptyReadyWindow()
        Using ui As New Ui
            Dim f = ui.Start()
            Assert.True(f.Visible)
            Assert.Equal(0, f.PlayL.Items.Count)
            Assert.Equal("Ready", f.ToolStripStatusLabel1.Text)
            Assert.Equal("GarleVik", f.Text)
        End Using
    End Sub

    <Fact>
    Public Sub AboutOpensItsWindow()
        Using ui As New Ui
            ui.Start().AboutToolStripMenuItem.PerformClick()
            Ui.Pump(100)
            Assert.True(Application.OpenForms.OfType(Of GarleVik.About).Single().Visible)
        End Using
    End Sub

    <Fact>
    Public Sub DoassocWritesTheAssociation()
        Dim root = Microsoft.Win32.Registry.ClassesRoot
        root.DeleteSubKeyTree(".mdws", False)
        root.DeleteSubKeyTree("MediaweesPlaylist", False)
        Dim exe = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "GarleVik.exe")
        Using child = Process.Start(New ProcessStartInfo("mono", """" & exe & """ doassoc") With {.UseShellExecute = False})
            Assert.True(child.WaitForExit(60000))
        End Using
        Assert.Equal("MediaweesPlaylist", root.OpenSubKey(".mdws").GetValue(""))
        Assert.Equal("""" & exe & """ ""%1"" ", root.OpenSubKey("MediaweesPlaylist\shell\open\command").GetValue(""))
    End Sub
End Class
