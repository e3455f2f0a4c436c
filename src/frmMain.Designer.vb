<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.bwUpdateHosts = New System.ComponentModel.BackgroundWorker()
        Me.tim1 = New System.Windows.Forms.Timer(Me.components)
        Me.bwUP2 = New System.ComponentModel.BackgroundWorker()
        Me.gpCustom = New System.Windows.Forms.GroupBox()
        Me.Web = New System.Windows.Forms.WebBrowser()
        Me.btnReport = New System.Windows.Forms.Button()
        Me.btnAddToList = New System.Windows.Forms.Button()
        Me.txtSiteName = New System.Windows.Forms.TextBox()
        Me.btnRemove = New System.Windows.Forms.Button()
        Me.lbSitesList = New System.Windows.Forms.ListBox()
        Me.gpHostsUpdate = New System.Windows.Forms.GroupBox()
        Me.pbUpdate = New System.Windows.Forms.ProgressBar()
        Me.lblCFU = New System.Windows.Forms.LinkLabel()
        Me.lblODV = New System.Windows.Forms.Label()
        Me.lblYDV = New System.Windows.Forms.Label()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.gpAbout = New System.Windows.Forms.GroupBox()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.lblAbout = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.gpCustom.SuspendLayout()
        Me.gpHostsUpdate.SuspendLayout()
        Me.gpAbout.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'bwUpdateHosts
        '
        '
        'tim1
        '
        Me.tim1.Interval = 500
        '
        'bwUP2
        '
        '
        'gpCustom
        '
        Me.gpCustom.BackColor = System.Drawing.Color.Transparent
        Me.gpCustom.Controls.Add(Me.Web)
        Me.gpCustom.Controls.Add(Me.btnReport)
        Me.gpCustom.Controls.Add(Me.btnAddToList)
        Me.gpCustom.Controls.Add(Me.txtSiteName)
        Me.gpCustom.Controls.Add(Me.btnRemove)
        Me.gpCustom.Controls.Add(Me.lbSitesList)
        Me.gpCustom.ForeColor = System.Drawing.Color.Gainsboro
        Me.gpCustom.Location = New System.Drawing.Point(12, 64)
        Me.gpCustom.Name = "gpCustom"
        Me.gpCustom.Size = New System.Drawing.Size(271, 218)
        Me.gpCustom.TabIndex = 3
        Me.gpCustom.TabStop = False
        Me.gpCustom.Text = "Custom Blocking"
        '
        'Web
        '
        Me.Web.Location = New System.Drawing.Point(211, 97)
        Me.Web.MinimumSize = New System.Drawing.Size(20, 20)
        Me.Web.Name = "Web"
        Me.Web.Size = New System.Drawing.Size(53, 29)
        Me.Web.TabIndex = 5
        Me.Web.Visible = False
        '
        'btnReport
        '
        Me.btnReport.ForeColor = System.Drawing.Color.Black
        Me.btnReport.Location = New System.Drawing.Point(6, 187)
        Me.btnReport.Name = "btnReport"
        Me.btnReport.Size = New System.Drawing.Size(259, 23)
        Me.btnReport.TabIndex = 4
        Me.btnReport.Text = "Report About This Site To Add It In Our Database"
        Me.btnReport.UseVisualStyleBackColor = True
        '
        'btnAddToList
        '
        Me.btnAddToList.ForeColor = System.Drawing.Color.Black
        Me.btnAddToList.Location = New System.Drawing.Point(6, 158)
        Me.btnAddToList.Name = "btnAddToList"
        Me.btnAddToList.Size = New System.Drawing.Size(120, 23)
        Me.btnAddToList.TabIndex = 3
        Me.btnAddToList.Text = "Add To List"
        Me.btnAddToList.UseVisualStyleBackColor = True
        '
        'txtSiteName
        '
        Me.txtSiteName.Location = New System.Drawing.Point(6, 133)
        Me.txtSiteName.Name = "txtSiteName"
        Me.txtSiteName.Size = New System.Drawing.Size(259, 20)
        Me.txtSiteName.TabIndex = 2
        Me.txtSiteName.Text = "www.sitename.com"
        Me.txtSiteName.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnRemove
        '
        Me.btnRemove.ForeColor = System.Drawing.Color.Black
        Me.btnRemove.Location = New System.Drawing.Point(142, 158)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(123, 23)
        Me.btnRemove.TabIndex = 1
        Me.btnRemove.Text = "Remove Selected"
        Me.btnRemove.UseVisualStyleBackColor = True
        '
        'lbSitesList
        '
        Me.lbSitesList.FormattingEnabled = True
        Me.lbSitesList.Location = New System.Drawing.Point(6, 19)
        Me.lbSitesList.Name = "lbSitesList"
        Me.lbSitesList.Size = New System.Drawing.Size(259, 108)
        Me.lbSitesList.TabIndex = 0
        '
        'gpHostsUpdate
        '
        Me.gpHostsUpdate.BackColor = System.Drawing.Color.Transparent
        Me.gpHostsUpdate.Controls.Add(Me.pbUpdate)
        Me.gpHostsUpdate.Controls.Add(Me.lblCFU)
        Me.gpHostsUpdate.Controls.Add(Me.lblODV)
        Me.gpHostsUpdate.Controls.Add(Me.lblYDV)
        Me.gpHostsUpdate.ForeColor = System.Drawing.Color.Gainsboro
        Me.gpHostsUpdate.Location = New System.Drawing.Point(12, 288)
        Me.gpHostsUpdate.Name = "gpHostsUpdate"
        Me.gpHostsUpdate.Size = New System.Drawing.Size(271, 91)
        Me.gpHostsUpdate.TabIndex = 4
        Me.gpHostsUpdate.TabStop = False
        Me.gpHostsUpdate.Text = "Database Update"
        '
        'pbUpdate
        '
        Me.pbUpdate.Location = New System.Drawing.Point(6, 67)
        Me.pbUpdate.Name = "pbUpdate"
        Me.pbUpdate.Size = New System.Drawing.Size(259, 18)
        Me.pbUpdate.TabIndex = 3
        '
        'lblCFU
        '
        Me.lblCFU.AutoSize = True
        Me.lblCFU.LinkColor = System.Drawing.Color.Blue
        Me.lblCFU.Location = New System.Drawing.Point(167, 38)
        Me.lblCFU.Name = "lblCFU"
        Me.lblCFU.Size = New System.Drawing.Size(98, 13)
        Me.lblCFU.TabIndex = 2
        Me.lblCFU.TabStop = True
        Me.lblCFU.Text = "Check For Updates"
        '
        'lblODV
        '
        Me.lblODV.AutoSize = True
        Me.lblODV.Location = New System.Drawing.Point(6, 38)
        Me.lblODV.Name = "lblODV"
        Me.lblODV.Size = New System.Drawing.Size(139, 13)
        Me.lblODV.TabIndex = 1
        Me.lblODV.Text = "Online Database Version : ?"
        '
        'lblYDV
        '
        Me.lblYDV.AutoSize = True
        Me.lblYDV.Location = New System.Drawing.Point(14, 16)
        Me.lblYDV.Name = "lblYDV"
        Me.lblYDV.Size = New System.Drawing.Size(131, 13)
        Me.lblYDV.TabIndex = 0
        Me.lblYDV.Text = "Your Database Version : ?"
        '
        'btnExit
        '
        Me.btnExit.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExit.Location = New System.Drawing.Point(270, 3)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(29, 21)
        Me.btnExit.TabIndex = 5
        Me.btnExit.Text = "X"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'gpAbout
        '
        Me.gpAbout.BackColor = System.Drawing.Color.Transparent
        Me.gpAbout.Controls.Add(Me.PictureBox3)
        Me.gpAbout.Controls.Add(Me.PictureBox2)
        Me.gpAbout.Controls.Add(Me.PictureBox1)
        Me.gpAbout.Controls.Add(Me.LinkLabel1)
        Me.gpAbout.Controls.Add(Me.lblAbout)
        Me.gpAbout.ForeColor = System.Drawing.Color.Gainsboro
        Me.gpAbout.Location = New System.Drawing.Point(12, 385)
        Me.gpAbout.Name = "gpAbout"
        Me.gpAbout.Size = New System.Drawing.Size(271, 39)
        Me.gpAbout.TabIndex = 6
        Me.gpAbout.TabStop = False
        Me.gpAbout.Text = "About This Beta Version"
        '
        'PictureBox3
        '
        Me.PictureBox3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PictureBox3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox3.Image = Global.BlockBadBeta.My.Resources.Resources._1311460409_social_google_box
        Me.PictureBox3.InitialImage = Nothing
        Me.PictureBox3.Location = New System.Drawing.Point(246, 15)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox3.TabIndex = 4
        Me.PictureBox3.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PictureBox2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox2.Image = Global.BlockBadBeta.My.Resources.Resources._1311460448_twitter
        Me.PictureBox2.InitialImage = Nothing
        Me.PictureBox2.Location = New System.Drawing.Point(224, 16)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox2.TabIndex = 3
        Me.PictureBox2.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PictureBox1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox1.Image = Global.BlockBadBeta.My.Resources.Resources._1311460475_facebook
        Me.PictureBox1.InitialImage = Nothing
        Me.PictureBox1.Location = New System.Drawing.Point(202, 15)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 2
        Me.PictureBox1.TabStop = False
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.LinkColor = System.Drawing.Color.DeepSkyBlue
        Me.LinkLabel1.Location = New System.Drawing.Point(69, 16)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(132, 13)
        Me.LinkLabel1.TabIndex = 1
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Weltenix Privotia (EslaMx7)"
        '
        'lblAbout
        '
        Me.lblAbout.AutoSize = True
        Me.lblAbout.ForeColor = System.Drawing.Color.LightGray
        Me.lblAbout.Location = New System.Drawing.Point(9, 17)
        Me.lblAbout.Name = "lblAbout"
        Me.lblAbout.Size = New System.Drawing.Size(63, 13)
        Me.lblAbout.TabIndex = 0
        Me.lblAbout.Text = " Coded By :"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label1.Location = New System.Drawing.Point(4, 431)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(284, 20)
        Me.Label1.TabIndex = 7
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = Global.BlockBadBeta.My.Resources.Resources.Back2
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(300, 450)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.gpAbout)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.gpHostsUpdate)
        Me.Controls.Add(Me.gpCustom)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmMain"
        Me.Opacity = 0.91R
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Block Bad v2"
        Me.gpCustom.ResumeLayout(False)
        Me.gpCustom.PerformLayout()
        Me.gpHostsUpdate.ResumeLayout(False)
        Me.gpHostsUpdate.PerformLayout()
        Me.gpAbout.ResumeLayout(False)
        Me.gpAbout.PerformLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents bwUpdateHosts As System.ComponentModel.BackgroundWorker
    Friend WithEvents tim1 As System.Windows.Forms.Timer
    Friend WithEvents bwUP2 As System.ComponentModel.BackgroundWorker
    Friend WithEvents gpCustom As System.Windows.Forms.GroupBox
    Friend WithEvents btnAddToList As System.Windows.Forms.Button
    Friend WithEvents txtSiteName As System.Windows.Forms.TextBox
    Friend WithEvents btnRemove As System.Windows.Forms.Button
    Friend WithEvents lbSitesList As System.Windows.Forms.ListBox
    Friend WithEvents gpHostsUpdate As System.Windows.Forms.GroupBox
    Friend WithEvents pbUpdate As System.Windows.Forms.ProgressBar
    Friend WithEvents lblCFU As System.Windows.Forms.LinkLabel
    Friend WithEvents lblODV As System.Windows.Forms.Label
    Friend WithEvents lblYDV As System.Windows.Forms.Label
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents gpAbout As System.Windows.Forms.GroupBox
    Friend WithEvents lblAbout As System.Windows.Forms.Label
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents btnReport As System.Windows.Forms.Button
    Friend WithEvents Web As System.Windows.Forms.WebBrowser

End Class
