Imports Microsoft.Win32
Imports System.IO
Imports System.Threading

Public Class frmMain

    ' VARIABLES

    Dim YDBV As String
    Dim ODBV As String
    'User's system drive, for the copy and declaration and others.    
    Dim WinPath As String = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows NT\CurrentVersion\", _
"SystemRoot", "C:\Windows")


    ' CONVERSION OF TIME (delay FUNCTION, to be called when needed)
    '
    ''''''''''''''''''''''''''''''''''''''''''''''''''
    '''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub Delay(ByVal dblSecs As Double)
        ' The wait ends OneSec plus dblSecs seconds from now. OneSec is 1/86400, one second
        ' written as a fraction of a day, but it is passed to AddSeconds, so it adds almost
        ' nothing to the wait.
        Const OneSec As Double = 1.0# / (1440.0# * 60.0#)
        Dim dblWaitTil As Date
        Now.AddSeconds(OneSec)
        dblWaitTil = Now.AddSeconds(OneSec).AddSeconds(dblSecs)
        ' This is a busy wait. DoEvents keeps the form repainting and answering clicks while the
        ' loop spins, so other handlers can run in the middle of a Delay call.
        Do Until Now > dblWaitTil
            Application.DoEvents()         ' Allow windows messages to be processed
        Loop
    End Sub
    ' ENDS

    ''A MOVE FUNCTION, ( THE MOVER)
    ''I ADDED : "MouseDown" , "MouseUp" EVENTS


    ' LOADING THE SAVED SITES, SO YOU DON-T HAVE TO ADD THEM AGAIN IF U CLOSED THE PROGRAM

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try


            ' GetSetting reads the per-user VB program settings. The default of "0" means that
            ' before any update is installed, any online version above zero counts as newer.
            YDBV = GetSetting("WelteNix", "BlockBadv2", "LocalDatabaseVersion", "0")
            lblYDV.Text = "Your Database Version : " & YDBV

            ' The user list holds one site per line and is rewritten by the add, remove and update
            ' handlers. If it does not exist the constructor throws, the Catch below swallows the
            ' error, and the list simply starts empty.
            Dim rd As StreamReader = New StreamReader(WinPath & "\system32\drivers\etc\BB.UserSites.txt")
            Dim i As Object

            Do While rd.Peek() <> -1

                i = rd.ReadLine()
                lbSitesList.Items.Add(i)
            Loop
            rd.Close()
        Catch ex As Exception
            ' Any read failure is ignored. Lines read before the failure stay in the list, and the
            ' reader is then left unclosed.
            Err.Clear()
        End Try
    End Sub

    'CUSTOM BLOCK, BLOCK SPECIFIED SITES ON THE USER'S HOST FILE (ADDING)
    Private Sub btnAddToList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddToList.Click
        ' With Resume Next, each statement that fails is skipped and the rest still run. This
        ' covers a missing hosts file or missing write rights, which would otherwise stop the
        ' rebuild partway.
        On Error Resume Next
        ' HostsFile.txt is the base hosts content without user entries. It is copied only when
        ' absent, so it keeps the hosts file as it was before the first block, or the last
        ' downloaded database.
        If Not File.Exists(WinPath & "\system32\drivers\etc\HostsFile.txt") Then FileCopy(WinPath & "\system32\drivers\etc\Hosts", WinPath & "\system32\drivers\etc\HostsFile.txt")
        ' The live hosts file is deleted so it can be rebuilt from the base plus the full user
        ' list. This avoids appending to entries already written.
        Kill(WinPath & "\system32\drivers\etc\Hosts")
        ' Neither empty text nor an existing site is checked here, so both get their own line and
        ' hosts entry.
        lbSitesList.Items.Add(txtSiteName.Text)
        lbSitesList.SelectedIndex = lbSitesList.Items.Count - 1

        ' The whole list is rewritten from the ListBox, overwriting the file, so the ListBox is
        ' the source of truth.
        Dim swo As New StreamWriter(WinPath & "\System32\drivers\etc\BB.UserSites.txt")
        Dim I As Integer
        For I = 0 To lbSitesList.Items.Count - 1
            swo.WriteLine(lbSitesList.Items.Item(I))
        Next
        swo.Close()

        FileCopy(WinPath & "\system32\drivers\etc\HostsFile.txt", WinPath & "\system32\drivers\etc\Hosts")

        Dim SW As New StreamWriter(WinPath & "\system32\drivers\etc\Hosts", True)
        Dim Sr As New StreamReader(WinPath & "\system32\drivers\etc\BB.UserSites.txt")
        Do While Sr.Peek <> -1

            SW.WriteLine(vbNewLine & "127.0.0.1        " & Sr.ReadLine)
        Loop
        Sr.Close()
        SW.Close()

    End Sub

    'BLOCKER,REMOVER
    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click

        On Error Resume Next
        If Not File.Exists(WinPath & "\system32\drivers\etc\HostsFile.txt") Then FileCopy(WinPath & "\system32\drivers\etc\Hosts", WinPath & "\system32\drivers\etc\HostsFile.txt")
        Kill(WinPath & "\system32\drivers\etc\Hosts")
        ' ObjectCollection.Remove takes out only the first matching item, so one duplicate site
        ' stays listed and blocked.
        lbSitesList.Items.Remove(lbSitesList.SelectedItem)

        ' The rebuild below follows the same sequence as adding: save the list, restore the base,
        ' then append one loopback entry per remaining site.
        Dim swo As New StreamWriter(WinPath & "\System32\drivers\etc\BB.UserSites.txt")
        Dim O As Integer
        For O = 0 To lbSitesList.Items.Count - 1
            swo.WriteLine(lbSitesList.Items.Item(O))
        Next
        swo.Close()
        FileCopy(WinPath & "\system32\drivers\etc\HostsFile.txt", WinPath & "\system32\drivers\etc\Hosts")

        Dim SW As New StreamWriter(WinPath & "\system32\drivers\etc\Hosts", True)
        Dim Sr As New StreamReader(WinPath & "\system32\drivers\etc\BB.UserSites.txt")
        Do While Sr.Peek <> -1
            SW.WriteLine(vbNewLine & "127.0.0.1        " & Sr.ReadLine)
        Loop
        Sr.Close()
        SW.Close()

    End Sub

    ' CHECKING FOR UPDATES [THE HOSTS FILE UPDATE] -- STEP 1
    Private Sub lblCFU_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblCFU.LinkClicked
        ' Both workers share the progress bar and timer, and bwUP2 is started from this chain, so
        ' a second check is refused while either one is running.
        If bwUpdateHosts.IsBusy OrElse bwUP2.IsBusy Then Exit Sub
        ' IsAvailable only reports a network connection. An unreachable server still fails later,
        ' inside the worker.
        If My.Computer.Network.IsAvailable = True Then


            pbUpdate.Value = 0
            ' The timer drives a fake progress bar, one step per tick. It does not reflect real
            ' download progress.
            tim1.Enabled = True

            bwUpdateHosts.RunWorkerAsync()

        Else
            MsgBox("Check Your Internet Connection !", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "WelteNix Block Bad")
            Err.Clear()
        End If
    End Sub

    ''' <summary>
    ''' Runs on a worker thread. Each download overwrites its target file and times out after 300000
    ''' ms (5 minutes). An exception from any of them ends the work and arrives as e.Error in the
    ''' completed handler.
    ''' </summary>
    Private Sub bwUpdateHosts_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwUpdateHosts.DoWork
        '' STEP 2 
        '' Checking if there's an update, and downloading version files
        My.Computer.Network.DownloadFile("http://efhamcomputer.example/renlanix-files/EslaMx7/BlockBadv2/HostsVersion.txt", WinPath & "\system32\drivers\etc\HostsVersion.txt", "", "", False, 300000, True)

        ' DOWNLOADING ( ONLINE VERSION & DOWNLOAD LINK )
        My.Computer.Network.DownloadFile("http://efhamcomputer.example/renlanix-files/EslaMx7/BlockBadv2/OnlineVersion.txt", WinPath & "\system32\drivers\etc\OnlineVersion.txt", "", "", False, 300000, True)

        My.Computer.Network.DownloadFile("http://efhamcomputer.example/renlanix-files/EslaMx7/BlockBadv2/DownloadLink.txt", WinPath & "\system32\drivers\etc\DownloadLink.txt", "", "", False, 300000, True)


    End Sub
    ''' <summary>
    ''' Runs on the UI thread after the downloads. It compares the database versions, optionally
    ''' starts bwUP2, and then checks the program version.
    ''' </summary>
    Private Sub bwUpdateHosts_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwUpdateHosts.RunWorkerCompleted
        tim1.Enabled = False
        pbUpdate.Value = 100
        If e.Error IsNot Nothing Then
            pbUpdate.Value = 0
            MsgBox("Check Your Internet Connection !", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "WelteNix Block Bad")
            Exit Sub
        End If

        'Comparing The User's Database Version & The Website Version (Wrote in the website) .
        '"Your Current Version", "Host Version"
        YDBV = GetSetting("WelteNix", "BlockBadv2", "LocalDatabaseVersion", "0")
        ' Legacy numbered-file I/O. LineInput reads only the first line, so the version file is
        ' expected to hold the version on that line.
        FileOpen(9, WinPath & "\system32\drivers\etc\HostsVersion.txt", OpenMode.Input, OpenAccess.Read)
        Dim OnlineDBMAIN As String = LineInput(9)
        FileClose(9)

        ' Saving The Online Database Version 
        SaveSetting("WelteNix", "BlockBadv2", "OnlineDatabaseVersion", OnlineDBMAIN)
        'STEP 2
        ' Comparing VERSIONS 
        If Val(OnlineDBMAIN) > Val(YDBV) Then
            ' Val parses leading digits and gives 0 for text that is not a number. For example,
            ' online "15" against local "0" shows this prompt, while "abc" against "0" reports the
            ' version as already current.
            If MsgBox("There Is A New Version Of Block Bad Database !" & vbNewLine & " Do You Want To Update It ? " & vbNewLine & " Your Database Version : " & YDBV & vbNewLine & " Online Version : " & OnlineDBMAIN, MsgBoxStyle.Question + MsgBoxStyle.YesNo, " New Update ! ") = MsgBoxResult.Yes Then

                pbUpdate.Value = 0
                tim1.Enabled = True
                ' Starting bwUP2 here is allowed because bwUpdateHosts is no longer busy once its
                ' completed event runs.
                bwUP2.RunWorkerAsync()
                lblODV.Text = "Online Database Version : " & OnlineDBMAIN

            Else
                tim1.Enabled = False
                pbUpdate.Value = 0
            End If
        Else
            lblODV.Text = "Online Database Version : " & OnlineDBMAIN

            MsgBox("Your Version Is Already Updated !", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, " New Update ! ")
            tim1.Enabled = False
            pbUpdate.Value = 0
        End If

        'PROGRAM VERSION <OnlineVersion.txt >

        Dim OnlineV2 As String

        ' This is checked after the database prompt is answered, whatever the answer was.
        FileOpen(22, WinPath & "\system32\drivers\etc\OnlineVersion.txt", OpenMode.Input, OpenAccess.Read)
        OnlineV2 = LineInput(22)
        FileClose(22)



        ' The string is implicitly converted to a number and compared with 2. For example, "3"
        ' offers the download, while "2" or "1.5" does not.
        If OnlineV2 > 2 Then
            Dim MBR As DialogResult = MessageBox.Show(" There Is A New Version Of This Program We Recommended You To Download It Now ! " & vbNewLine & " Do You Want To Download It Now ??? ", " New Version Released ! ", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If MBR = DialogResult.Yes Then

                '' Downloading The Link
                ' DownloadLink.txt is a txt file that contains a link.. After reading it, it starts the webpage downlaod
                Dim DownloadLink As String

                FileOpen(23, WinPath & "\system32\drivers\etc\DownloadLink.txt", OpenMode.Input, OpenAccess.Read)
                DownloadLink = LineInput(23)
                FileClose(23)
                Dim DownloadUri As Uri = Nothing
                ' Only an absolute http or https link is opened, in the default handler. Anything
                ' else is silently ignored.
                If Uri.TryCreate(DownloadLink.Trim(), UriKind.Absolute, DownloadUri) AndAlso _
                    (DownloadUri.Scheme = Uri.UriSchemeHttp OrElse DownloadUri.Scheme = Uri.UriSchemeHttps) Then
                    Process.Start(DownloadUri.AbsoluteUri)
                End If
            Else
            End If
        Else

        End If
    End Sub

    ' TIMER 
    Private Sub tim1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tim1.Tick
        ' Progress stops at Maximum. The completed handlers jump the bar to 100 and then reset it.
        If pbUpdate.Value < pbUpdate.Maximum Then
            pbUpdate.Value = pbUpdate.Value + 1
        End If
    End Sub
    ''' <summary>
    ''' The downloaded file is saved as HostsFile.new and later copied byte for byte, with no
    ''' extraction step.
    ''' </summary>
    Private Sub bwUP2_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwUP2.DoWork
        ' STEP 3
        ' DOWNLOADING THE HOSTS FILE
        ' FROM MY SERVER

        My.Computer.Network.DownloadFile("http://efhamcomputer.example/renlanix-files/EslaMx7/BlockBadv2/HostsFile.zip", WinPath & "\system32\drivers\etc\HostsFile.new", "", "", False, 300000, True)

    End Sub

    Private Sub bwUP2_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwUP2.RunWorkerCompleted


        tim1.Enabled = False
        pbUpdate.Value = 100
        If e.Error IsNot Nothing Then
            pbUpdate.Value = 0
            MsgBox("Check Your Internet Connection !", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "WelteNix Block Bad")
            Exit Sub
        End If

        ' Final Step 

        FileCopy(WinPath & "\system32\drivers\etc\HostsFile.new", WinPath & "\system32\drivers\etc\HostsFile.txt")
        ' The new download replaces the base copy first. Later add and remove rebuilds then start
        ' from the new database, not the old hosts file.
        Kill(WinPath & "\system32\drivers\etc\Hosts")

        FileCopy(WinPath & "\system32\drivers\etc\HostsFile.txt", WinPath & "\system32\drivers\etc\Hosts")


        ' The user's own sites are appended after the new database, in the same format the add
        ' handler uses. If no user list exists, the hosts file is just the downloaded base.
        Dim SW As New StreamWriter(WinPath & "\system32\drivers\etc\Hosts", True)
        If File.Exists(WinPath & "\system32\drivers\etc\BB.UserSites.txt") Then
            Dim Sr As New StreamReader(WinPath & "\system32\drivers\etc\BB.UserSites.txt")
            Do While Sr.Peek <> -1

                SW.WriteLine(vbNewLine & "127.0.0.1        " & Sr.ReadLine)
            Loop
            Sr.Close()
        End If
        SW.Close()


        MsgBox(" Database Updated Successful ! ", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "WelteNix Block Bad")

        tim1.Enabled = False
        pbUpdate.Value = 0

        ' OnlineDatabaseVersion was saved during the version check, so the local version becomes
        ' the version that was offered. The next check then finds nothing newer until the server
        ' number rises.
        YDBV = GetSetting("WelteNix", "BlockBadv2", "OnlineDatabaseVersion", "2")
        lblYDV.Text = "Your Database Version : " & YDBV
        SaveSetting("WelteNix", "BlockBadv2", "LocalDatabaseVersion", YDBV)
    End Sub


    ' SCREEN MOVER
    Private Declare Function ReleaseCapture Lib "user32.dll" Alias "ReleaseCapture" () As Integer
    Private Declare Function SendMessage Lib "user32.dll" Alias "SendMessageA" (ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
    Const WM_NCLBUTTONDOWN As Long = &HA1
    Const HTCAPTION As Long = 2

    ''' <summary>
    ''' Sending WM_NCLBUTTONDOWN with HTCAPTION makes Windows treat the press as a click on the
    ''' title bar, so dragging anywhere on the form moves the window. The mouse capture the form
    ''' took on MouseDown is released first so the system can run the drag.
    ''' </summary>
    Private Sub frmMain_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
        ReleaseCapture()
        SendMessage(Me.Handle, WM_NCLBUTTONDOWN, HTCAPTION, 0)
    End Sub

    Private Sub frmMain_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseUp
        ReleaseCapture()
    End Sub

    ' EXIT
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        End
    End Sub


    ''HYPERLINKS & REPORT
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        System.Diagnostics.Process.Start("https://RenlanixComputer.example")
    End Sub
    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click
        System.Diagnostics.Process.Start("http://RenlanixComputer.example")
    End Sub
    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        System.Diagnostics.Process.Start("http://Facebook.Com/EslaMx7")

    End Sub
    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.Click
        System.Diagnostics.Process.Start("http://Twitter.Com/EslaMx7")
    End Sub
    Private Sub PictureBox3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox3.Click
        System.Diagnostics.Process.Start("https://plus.google.com/u/0/100000000000000000001")

    End Sub


    'REPORT
    Private Sub btnReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReport.Click


        ' Sends a GET request to the report page. The date and the body are URL-escaped, and the
        ' body joins the typed site, the current user account name and the OS name with " | ".
        Web.Navigate("http://efhamcomputer.example/sendmail.php?mail=reports@mail.example&subject= Reported Site " & Uri.EscapeDataString(Date.Now) & "&body=" + Uri.EscapeDataString(txtSiteName.Text _
                     + "  |  " + My.User.Name _
                     + "  |  " + My.Computer.Info.OSFullName))

    End Sub
    Private Sub lbSitesList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbSitesList.SelectedIndexChanged
        ' The selected entry is copied into the text box, so Report sends it. This also fires
        ' after an add, because the add handler selects the new last item.
        txtSiteName.Text = lbSitesList.SelectedItem
    End Sub
End Class
