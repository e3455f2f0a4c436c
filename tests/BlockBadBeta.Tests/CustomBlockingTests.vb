Imports System.IO
Imports BlockBadBeta
Imports Xunit

''' <summary>
''' Tests the custom site list of frmMain. Each test gets its own temporary Windows folder, writes
''' the saved site list into its etc folder, opens the form, drives its controls and then checks the
''' list box, the saved list file and the rebuilt Hosts file. Hosts is expected to hold the text of
''' HostsFile.txt followed by one Entry per site, in list order. The last test instead starts the
''' built program as a separate process and drives its window with mouse events.
''' </summary>
Public Class CustomBlockingTests
    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test gets a fresh folder, and
    ''' NewWindowsFolder points SystemRoot at it so the form reads and writes its files there.
    ''' </summary>
    Private ReadOnly Root As String = NewWindowsFolder()
    Private ReadOnly Etc As String = Root & "/system32/drivers/etc/"
    Private Shared ReadOnly NL As String = Environment.NewLine

    ''' <summary>
    ''' The list is written one site per line before the form exists, because Show raises Load,
    ''' which reads the file.
    ''' </summary>
    Private Function OpenWith(ParamArray sites() As String) As frmMain
        File.WriteAllLines(Etc & "BB.UserSites.txt", sites)
        Dim form As New frmMain()
        form.Show()
        Return form
    End Function

    <Fact>
    Public Sub Load_ShowsTheSavedVersionAndSites()
        SaveSetting("WelteNix", "BlockBadv2", "LocalDatabaseVersion", "5")
        Using form As frmMain = OpenWith("a.example", "b.example")
            Assert.Equal("Your Database Version : 5", form.lblYDV.Text)
            Assert.Equal({"a.example", "b.example"}, form.lbSitesList.Items.Cast(Of String)())
        End Using
    End Sub

    ''' <summary>
    ''' A fresh folder has no BB.UserSites.txt, so Load must cope with the missing file; only the
    ''' label prefix is checked because the version setting is shared and may hold any value.
    ''' </summary>
    <Fact>
    Public Sub Load_WithNoSavedSites_LeavesAnEmptyList()
        Using form As New frmMain()
            form.Show()
            Assert.Empty(form.lbSitesList.Items.Cast(Of String)())
            Assert.StartsWith("Your Database Version : ", form.lblYDV.Text)
        End Using
    End Sub

    <Fact>
    Public Sub AddToList_SavesTheListAndRebuildsHosts()
        File.WriteAllText(Etc & "HostsFile.txt", "0.0.0.0 ads.example" & NL)
        Using form As frmMain = OpenWith("a.example")
            form.txtSiteName.Text = "b.example"
            form.btnAddToList.PerformClick()
            Assert.Equal({"a.example", "b.example"}, form.lbSitesList.Items.Cast(Of String)())
            ' The added site is left selected at its new index, 1.
            Assert.Equal(1, form.lbSitesList.SelectedIndex)
            Assert.Equal("a.example" & NL & "b.example" & NL, File.ReadAllText(Etc & "BB.UserSites.txt"))
            Assert.Equal("0.0.0.0 ads.example" & NL & Entry("a.example") & Entry("b.example"), File.ReadAllText(Etc & "Hosts"))
        End Using
    End Sub

    <Fact>
    Public Sub RemoveSelected_SavesTheListAndRebuildsHosts()
        File.WriteAllText(Etc & "HostsFile.txt", "0.0.0.0 ads.example" & NL)
        Using form As frmMain = OpenWith("a.example", "b.example", "c.example")
            ' Index 1 selects b.example, so removing it leaves a.example and c.example.
            form.lbSitesList.SelectedIndex = 1
            form.btnRemove.PerformClick()
            Assert.Equal({"a.example", "c.example"}, form.lbSitesList.Items.Cast(Of String)())
            Assert.Equal("a.example" & NL & "c.example" & NL, File.ReadAllText(Etc & "BB.UserSites.txt"))
            Assert.Equal("0.0.0.0 ads.example" & NL & Entry("a.example") & Entry("c.example"), File.ReadAllText(Etc & "Hosts"))
        End Using
    End Sub

    <Fact>
    Public Sub PickingASite_PutsItInTheTextBox()
        Using form As frmMain = OpenWith("a.example", "b.example")
            ' Setting SelectedIndex raises the selection change that copies the item into the text
            ' box.
            form.lbSitesList.SelectedIndex = 1
            Assert.Equal("b.example", form.txtSiteName.Text)
        End Using
    End Sub

    ' The program as a user starts it: its window opens, a press on the background (the drag) runs
    ' without an error, and X ends it.
    <Fact>
    Public Sub StartDragAndX_EndTheProgram()
        Dim registry As String = Root & "/registry"
        Dim key As String = registry & "/LocalMachine/software/microsoft/windows nt/currentversion"
        Directory.CreateDirectory(key)
        ' The child process reads its registry from the folder named by MONO_REGISTRY_PATH, where
        ' this values.xml gives SystemRoot as Root.
        File.WriteAllText(key & "/values.xml", "<values><value name=""SystemRoot"" type=""string"">" & Root & "</value></values>")
        Dim start As New ProcessStartInfo("mono", """" & GetType(frmMain).Assembly.Location & """") With {.UseShellExecute = False, .RedirectStandardOutput = True}
        start.EnvironmentVariables("MONO_REGISTRY_PATH") = registry
        Using program As Process = Process.Start(start)
            ' The search waits up to 60 seconds for a visible window whose title matches exactly;
            ' empty output means no such window.
            Dim window As String = Run("timeout", "60 xdotool search --sync --onlyvisible --name ""^Block Bad v2$""").Trim()
            Assert.NotEqual("", window)
            Dim width As Integer = CInt(Run("xdotool", "getwindowgeometry --shell " & window).Split(CChar(vbLf))(3).Substring(6))
            ' A press at (100, 45) lands on the form's background; the click 18 pixels left of the
            ' right edge and 14 down hits the X.
            Run("xdotool", "mousemove --window " & window & " 100 45 sleep 1 mousedown 1 mouseup 1 sleep 1 mousemove --window " & window & " " & (width - 18) & " 14 click 1")
            Assert.True(program.WaitForExit(30000))
            Assert.Equal(0, program.ExitCode)
            Assert.DoesNotContain("Exception", program.StandardOutput.ReadToEnd())
        End Using
    End Sub
End Class
