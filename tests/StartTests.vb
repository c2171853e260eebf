''' <summary>The start, the INI file, the window state and Licence Management.</summary>
Public Class StartTests

    <Fact>
    Public Sub StartsAsDemoAndWritesTheIniFile()
        Fresh()
        ' With the file gone after Fresh, the assertion below shows that starting the main window
        ' writes it.
        IO.File.Delete(IniPath)
        Run(Sub()
                Dim main As New frmMain
                main.Show()
                ' No licence has been read, so the caption carries the DEMO suffix.
                Assert.Equal("VALVONIA-Logger - DEMO", main.Text)
                Assert.True(LicenceInfo.Demo)
                Assert.True(IO.File.Exists(IniPath))
                Assert.Equal(ServerTypes.SQLCE, config.ServerType)
                Assert.EndsWith("VALVONIA-LOGGER.sdf", config.SQLCE_DBPath)

                ' Back from maximised, a resize saves the cleared flag. (Xvfb has no window manager
                ' to maximise a window.)
                config.Maximized = True
                main.WindowState = FormWindowState.Normal
                main.Width += 10
                Application.DoEvents()
                ' The default of True makes this pass only if the key was written as false.
                Assert.False(New IniFile(IniPath).GetBoolean(Section, "MAXIMIZED", True))
                main.Close()
            End Sub)
    End Sub

    <Fact>
    Public Sub IniKeysMatchWhateverTheirCaseAndOtherLinesStay()
        Dim file As String = IO.Path.GetTempFileName
        ' The [Other] section holds the same key as the target section, so the test can show that
        ' only the matching section changes. The comment line must survive a rewrite.
        IO.File.WriteAllLines(file, {"; comment", "[Other]", "SQLCE_DBPath=keep", "", "[DallaRex Parameters]", "AF1=x"})
        Dim ini As New IniFile(file)
        ' The lowercase section and the differently cased key must update the existing entries
        ' rather than add new ones.
        ini.WriteString("dallarex parameters", "SQLCE_DBpath", "C:\data\db.sdf")
        ' Writing to a section that does not exist creates it.
        ini.WriteInteger("New Section", "Count", 7)
        Assert.Equal("C:\data\db.sdf", ini.GetString("DallaRex Parameters", "SQLCE_DBPath", ""))
        Assert.Equal("keep", ini.GetString("Other", "sqlce_dbpath", ""))
        Assert.Equal("x", ini.GetString("DALLAREX PARAMETERS", "AF1", ""))
        Assert.Equal(7, ini.GetInteger("new section", "COUNT", 0))
        ' A missing key gives back the supplied default.
        Assert.Equal(15, ini.GetInteger("DallaRex Parameters", "Missing", 15))
        Assert.Equal("; comment", IO.File.ReadAllLines(file)(0))

        ' The path written by WriteINIfile reads back through ReadINIfile.
        Fresh()
        config.SQLCE_DBPath = "/tmp/other.sdf"
        WriteINIfile()
        ' Clearing the path before reading proves that the value comes back from the file.
        config.SQLCE_DBPath = ""
        ReadINIfile()
        Assert.Equal("/tmp/other.sdf", config.SQLCE_DBPath)
    End Sub

    <Fact>
    Public Sub LicenceManagementShowsDemoAndRefusesAWrongReleaseCode()
        Fresh()
        ' Fresh removed the data folder, so no licence is found.
        Assert.False(ReadLicence())
        Run(Sub()
                Using f As New frmLicence
                    f.ShowDialog()
                End Using
            End Sub,
            Sub(lic)
                Dim f As frmLicence = lic
                Assert.Equal("DEMO", f.lblReleaseCode.Text)
                ' btnNew opens frmNewReleaseCode modally, and the next handler answers it before
                ' lic.Close runs.
                f.btnNew.PerformClick()
                lic.Close()
            End Sub,
            Sub(rc)
                Dim f As frmNewReleaseCode = rc
                f.tbReleaseCode.Text = "1234-5678-9ABC"
                ' The wrong code raises a message box, answered with its first button. Cancel then
                ' closes the dialog.
                f.btnOK.PerformClick()
                f.btnCancel.PerformClick()
            End Sub)
        Assert.Equal(1, Messages.Count)
        Assert.EndsWith(": Invalid release code!", Messages(0))
        ' A refused code leaves no licence file behind.
        Assert.False(IO.File.Exists(IO.Path.Combine(DataDir, "DallaRex.LIC")))
    End Sub
    <Fact>
    Public Sub AboutShowsTheProductAsDemo()
        Fresh()
        Run(Sub()
                Using main As New frmMain
                    main.Show()
                    main.AboutToolStripMenuItem.PerformClick()
                End Using
            End Sub,
            Sub(about)
                Dim f As AboutBox1 = about
                Assert.Equal("VALVONIA-Logger - Single User - DEMO", f.lblApplicationTitle.Text)
                f.cmdContinue.PerformClick()
            End Sub)
    End Sub
End Class
