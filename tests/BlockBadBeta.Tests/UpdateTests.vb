Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Windows.Forms
Imports BlockBadBeta
Imports Xunit

' Check For Updates against the real UpdateServer, started by each test on a data folder of its own.
Public Class UpdateTests
    Implements IDisposable

    ''' <summary>
    ''' Data is the folder the server answers from; each test instance gets its own.
    ''' </summary>
    Private ReadOnly Etc As String = NewWindowsFolder() & "/system32/drivers/etc/"
    Private ReadOnly Data As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    ''' <summary>
    ''' The server maps the request path onto Data, so requests for files under
    ''' /renlanix-files/EslaMx7/BlockBadv2/ are read from here.
    ''' </summary>
    Private ReadOnly Served As String = Data & "/renlanix-files/EslaMx7/BlockBadv2/"
    Private ReadOnly Server As Process
    Private ReadOnly Messages As New List(Of String)
    Private Form As frmMain
    Private Clicks As Integer = 1
    Private Const Database As String = "127.0.0.1 ads.example" & vbCrLf & "127.0.0.1 tracker.example" & vbCrLf

    Public Sub New()
        ' Binding to port 0 makes the OS pick a free port, which is then released so the server
        ' can take it.
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        Dim start As New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "UpdateServer.exe") & """ " & port & " """ & Data & """") With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Server = Process.Start(start)
        ' Reading the "Listening" line waits until the server is bound, so no request comes before
        ' it can be answered.
        Server.StandardOutput.ReadLine()
        ' The form's web requests go through this proxy, and the server answers them by path
        ' alone, whatever host they name.
        WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:" & port)
        ' One saved site, so a rebuilt Hosts ends with Entry("a.example").
        File.WriteAllLines(Etc & "BB.UserSites.txt", {"a.example"})
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The server loops forever, so it has to be killed.
        Server.Kill()
        Form?.Dispose()
    End Sub

    ''' <summary>
    ''' Each version file ends in CRLF. HostsFile.zip holds the plain Database text, which an update
    ''' is expected to copy into HostsFile.txt unchanged.
    ''' </summary>
    Private Sub Serve(localVersion As String, hostsVersion As String, onlineVersion As String)
        SaveSetting("WelteNix", "BlockBadv2", "LocalDatabaseVersion", localVersion)
        Directory.CreateDirectory(Served)
        File.WriteAllText(Served & "HostsVersion.txt", hostsVersion & vbCrLf)
        File.WriteAllText(Served & "OnlineVersion.txt", onlineVersion & vbCrLf)
        File.WriteAllText(Served & "DownloadLink.txt", "http://efhamcomputer.example/BlockBadv2/" & vbCrLf)
        File.WriteAllText(Served & "HostsFile.zip", Database)
    End Sub

    ' Opens frmMain, clicks Check For Updates (Clicks times) and answers each message box, in turn, with the button given.
    ' Mono's message box is a MessageBoxForm that keeps its text in msgbox_text.
    Private Sub CheckForUpdates(ParamArray answers() As String)
        ' Form is kept in a field so that tests can check its labels afterwards and Dispose can
        ' close it.
        Form = New frmMain()
        Form.Show()
        Dim pending As New Queue(Of String)(answers)
        ' Remembers the last box answered, so a box still open on the next tick is not answered
        ' twice.
        Dim answered As Form = Nothing
        ' This Windows Forms timer ticks on the UI thread, so it keeps running while a modal
        ' message box is open.
        Using timer As New Timer With {.Interval = 100}
            AddHandler timer.Tick,
                Sub()
                    Dim box As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = "MessageBoxForm")
                    If box Is Nothing OrElse box Is answered OrElse pending.Count = 0 Then Return
                    answered = box
                    Messages.Add(CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)))
                    Dim answer As String = pending.Dequeue()
                    box.Controls.OfType(Of Button)().First(Function(b) b.Text = answer).PerformClick()
                End Sub
            timer.Start()
            For click As Integer = 1 To Clicks
                ' The handler runs synchronously; a message box it opens is modal, so Invoke only
                ' returns once the timer has answered it.
                GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Form.lblCFU, {New LinkLabelLinkClickedEventArgs(Form.lblCFU.Links(0))})
            Next
            Dim deadline As Date = Now.AddSeconds(60)
            ' Pumps messages until every answer is used or 60 seconds pass; Assert.Empty then
            ' fails if an expected box never appeared.
            Do While pending.Count > 0 AndAlso Now < deadline
                Application.DoEvents()
                Threading.Thread.Sleep(10)
            Loop
        End Using
        Assert.Empty(pending)
    End Sub

    <Fact>
    Public Sub NewerDatabase_AnsweredYes_RebuildsHostsAndSavesTheVersion()
        ' Local 0 is older than HostsVersion 3; exactly two messages are expected, so
        ' OnlineVersion 2 must bring no program prompt.
        Serve("0", "3", "2")
        CheckForUpdates("Yes", "OK")
        Assert.Equal({"There Is A New Version Of Block Bad Database !" & vbNewLine & " Do You Want To Update It ? " & vbNewLine &
                      " Your Database Version : 0" & vbNewLine & " Online Version : 3", " Database Updated Successful ! "}, Messages)
        Assert.Equal(Database, File.ReadAllText(Etc & "HostsFile.txt"))
        Assert.Equal(Database & Entry("a.example"), File.ReadAllText(Etc & "Hosts"))
        Assert.Equal("Your Database Version : 3", Form.lblYDV.Text)
        Assert.Equal("Online Database Version : 3", Form.lblODV.Text)
        ' A new form reads the saved version, showing that it was stored and not only shown on the
        ' label.
        Using restarted As New frmMain()
            restarted.Show()
            Assert.Equal("Your Database Version : 3", restarted.lblYDV.Text)
        End Using
    End Sub

    <Fact>
    Public Sub NewerDatabase_WithNoSavedSites_RebuildsHosts()
        ' With no saved sites, Hosts is the database alone.
        File.Delete(Etc & "BB.UserSites.txt")
        Serve("0", "3", "2")
        CheckForUpdates("Yes", "OK")
        Assert.Equal(" Database Updated Successful ! ", Messages(1))
        Assert.Equal(Database, File.ReadAllText(Etc & "Hosts"))
    End Sub

    ' Versions compare as numbers: 10 is newer than 9.
    <Fact>
    Public Sub NewerDatabase_AnsweredNo_ChangesNothing()
        Serve("9", "10", "2")
        CheckForUpdates("No")
        ' After No, Hosts is still the file NewWindowsFolder wrote, and the labels and progress
        ' bar are untouched.
        Assert.Equal("127.0.0.1 localhost" & vbLf, File.ReadAllText(Etc & "Hosts"))
        Assert.False(File.Exists(Etc & "HostsFile.txt"))
        Assert.Equal("9", GetSetting("WelteNix", "BlockBadv2", "LocalDatabaseVersion"))
        Assert.Equal("Your Database Version : 9", Form.lblYDV.Text)
        Assert.Equal("Online Database Version : ?", Form.lblODV.Text)
        Assert.Equal(0, Form.pbUpdate.Value)
    End Sub

    <Fact>
    Public Sub SameVersion_ClickedTwice_SaysItIsUpdatedOnce()
        Serve("3", "3", "2")
        ' The second click must open no box: pending is empty by then, so nothing would answer it
        ' and the click loop would hang.
        Clicks = 2
        CheckForUpdates("OK")
        Assert.Equal({"Your Version Is Already Updated !"}, Messages)
        Assert.Equal("Online Database Version : 3", Form.lblODV.Text)
        Assert.Equal(0, Form.pbUpdate.Value)
    End Sub

    ' A failed download of the database, then of the version files, stops the update and changes nothing.
    <Fact>
    Public Sub FailedDownloads_SayCheckYourInternetConnection()
        ' This old base file must survive the failed download.
        File.WriteAllText(Etc & "HostsFile.txt", "0.0.0.0 old.example")
        Serve("0", "3", "2")
        ' Deleting the archive makes the server answer 404 for it.
        File.Delete(Served & "HostsFile.zip")
        CheckForUpdates("Yes", "OK")
        ' Messages(0) is the update question answered Yes.
        Assert.Equal("Check Your Internet Connection !", Messages(1))
        Assert.Equal("127.0.0.1 localhost" & vbLf, File.ReadAllText(Etc & "Hosts"))
        Assert.Equal("0.0.0.0 old.example", File.ReadAllText(Etc & "HostsFile.txt"))
        Assert.Equal("0", GetSetting("WelteNix", "BlockBadv2", "LocalDatabaseVersion"))
        File.Delete(Served & "HostsVersion.txt")
        ' Messages carries over between calls, so this round's failure message is Messages(2).
        Form.Dispose()
        CheckForUpdates("OK")
        Assert.Equal("Check Your Internet Connection !", Messages(2))
        Assert.Equal(0, Form.pbUpdate.Value)
    End Sub

    <Fact>
    Public Sub NewerProgramVersion_AsksToDownloadIt()
        ' Equal database versions, so the first box, answered OK, is followed by the
        ' program-version question.
        Serve("3", "3", "3")
        CheckForUpdates("OK", "No")
        Assert.Equal(" There Is A New Version Of This Program We Recommended You To Download It Now ! " & vbNewLine &
                     " Do You Want To Download It Now ??? ", Messages(1))
    End Sub
End Class
