<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Dim ColorLinearGradient1 As gTrackBar.ColorLinearGradient = New gTrackBar.ColorLinearGradient()
        Dim ColorLinearGradient2 As gTrackBar.ColorLinearGradient = New gTrackBar.ColorLinearGradient()
        Dim ColumnHeader2 As System.Windows.Forms.ColumnHeader
        Me.MainPlayer = New AxWMPLib.AxWindowsMediaPlayer()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Vol = New gTrackBar.gTrackBar()
        Me.Dur = New gTrackBar.gTrackBar()
        Me.PlayL = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripDropDownButton1 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.MinimizeToSystemTrayToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CheckForUpdatesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripProgressBar1 = New System.Windows.Forms.ToolStripProgressBar()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.ControlTimer = New System.Windows.Forms.Timer(Me.components)
        Me.DurS = New System.Windows.Forms.Label()
        Me.PosS = New System.Windows.Forms.Label()
        Me.Sys = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ShowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.PlayPauseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StopToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PreviousToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NextToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReplayToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.QuitMediaweesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.open = New System.Windows.Forms.Button()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.save = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.newPlaylist = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        ColumnHeader2 = New System.Windows.Forms.ColumnHeader()
        CType(Me.MainPlayer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ColumnHeader2
        '
        ColumnHeader2.Text = "Track"
        ColumnHeader2.Width = 200
        '
        'MainPlayer
        '
        Me.MainPlayer.Enabled = True
        Me.MainPlayer.Location = New System.Drawing.Point(911, 95)
        Me.MainPlayer.Name = "MainPlayer"
        Me.MainPlayer.OcxState = CType(resources.GetObject("MainPlayer.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MainPlayer.Size = New System.Drawing.Size(10, 10)
        Me.MainPlayer.TabIndex = 0
        Me.MainPlayer.Visible = False
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        '
        'Vol
        '
        Me.Vol.BackColor = System.Drawing.SystemColors.Control
        Me.Vol.BorderColor = System.Drawing.Color.Transparent
        Me.Vol.FloatValueFont = New System.Drawing.Font("Arial", 8.0!)
        Me.Vol.JumpToMouse = True
        Me.Vol.Label = "Volume"
        Me.Vol.LabelAlighnment = System.Drawing.StringAlignment.Center
        Me.Vol.LabelShow = True
        Me.Vol.Location = New System.Drawing.Point(673, 438)
        Me.Vol.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Vol.MaxValue = 100
        Me.Vol.Name = "Vol"
        Me.Vol.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.Vol.ShowFocus = False
        Me.Vol.Size = New System.Drawing.Size(55, 143)
        Me.Vol.SliderSize = New System.Drawing.Size(10, 20)
        Me.Vol.SliderWidthHigh = 1.0!
        Me.Vol.SliderWidthLow = 1.0!
        Me.Vol.TabIndex = 11
        Me.Vol.TickThickness = 1.0!
        Me.Vol.Value = 0
        Me.Vol.ValueAdjusted = 0.0!
        Me.Vol.ValueDivisor = gTrackBar.gTrackBar.eValueDivisor.e1
        Me.Vol.ValueStrFormat = Nothing
        '
        'Dur
        '
        Me.Dur.BackColor = System.Drawing.SystemColors.Control
        Me.Dur.BorderColor = System.Drawing.Color.Transparent
        Me.Dur.FloatValue = False
        Me.Dur.Label = Nothing
        Me.Dur.Location = New System.Drawing.Point(50, 509)
        Me.Dur.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Dur.Name = "Dur"
        Me.Dur.ShowFocus = False
        Me.Dur.Size = New System.Drawing.Size(536, 35)
        ColorLinearGradient1.ColorA = System.Drawing.Color.Silver
        ColorLinearGradient1.ColorB = System.Drawing.Color.DarkGray
        Me.Dur.SliderColorHigh = ColorLinearGradient1
        ColorLinearGradient2.ColorA = System.Drawing.Color.DeepSkyBlue
        ColorLinearGradient2.ColorB = System.Drawing.Color.Aqua
        Me.Dur.SliderColorLow = ColorLinearGradient2
        Me.Dur.SliderWidthHigh = 1.0!
        Me.Dur.SliderWidthLow = 1.0!
        Me.Dur.TabIndex = 12
        Me.Dur.TickThickness = 1.0!
        Me.Dur.Value = 0
        Me.Dur.ValueAdjusted = 0.0!
        Me.Dur.ValueDivisor = gTrackBar.gTrackBar.eValueDivisor.e1
        Me.Dur.ValueStrFormat = Nothing
        '
        'PlayL
        '
        Me.PlayL.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, ColumnHeader2})
        Me.PlayL.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(177, Byte))
        Me.PlayL.FullRowSelect = True
        Me.PlayL.Location = New System.Drawing.Point(11, 12)
        Me.PlayL.MultiSelect = False
        Me.PlayL.Name = "PlayL"
        Me.PlayL.ShowGroups = False
        Me.PlayL.Size = New System.Drawing.Size(657, 496)
        Me.PlayL.TabIndex = 15
        Me.PlayL.UseCompatibleStateImageBehavior = False
        Me.PlayL.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "#"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripDropDownButton1, Me.ToolStripProgressBar1, Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 592)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(731, 22)
        Me.StatusStrip1.TabIndex = 16
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripDropDownButton1
        '
        Me.ToolStripDropDownButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripDropDownButton1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MinimizeToSystemTrayToolStripMenuItem, Me.CheckForUpdatesToolStripMenuItem, Me.AboutToolStripMenuItem})
        Me.ToolStripDropDownButton1.Image = CType(resources.GetObject("ToolStripDropDownButton1.Image"), System.Drawing.Image)
        Me.ToolStripDropDownButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButton1.Name = "ToolStripDropDownButton1"
        Me.ToolStripDropDownButton1.Size = New System.Drawing.Size(51, 20)
        Me.ToolStripDropDownButton1.Text = "Menu"
        '
        'MinimizeToSystemTrayToolStripMenuItem
        '
        Me.MinimizeToSystemTrayToolStripMenuItem.Name = "MinimizeToSystemTrayToolStripMenuItem"
        Me.MinimizeToSystemTrayToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.MinimizeToSystemTrayToolStripMenuItem.Text = "Minimize to System Tray"
        '
        'CheckForUpdatesToolStripMenuItem
        '
        Me.CheckForUpdatesToolStripMenuItem.Name = "CheckForUpdatesToolStripMenuItem"
        Me.CheckForUpdatesToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.CheckForUpdatesToolStripMenuItem.Text = "Check for Updates"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.AboutToolStripMenuItem.Text = "About"
        '
        'ToolStripProgressBar1
        '
        Me.ToolStripProgressBar1.Name = "ToolStripProgressBar1"
        Me.ToolStripProgressBar1.Size = New System.Drawing.Size(100, 16)
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(39, 17)
        Me.ToolStripStatusLabel1.Text = "Ready"
        '
        'Timer2
        '
        Me.Timer2.Interval = 3000
        '
        'ControlTimer
        '
        Me.ControlTimer.Interval = 1
        '
        'DurS
        '
        Me.DurS.Location = New System.Drawing.Point(586, 514)
        Me.DurS.Name = "DurS"
        Me.DurS.Size = New System.Drawing.Size(37, 30)
        Me.DurS.TabIndex = 18
        Me.DurS.Text = "00:00"
        Me.DurS.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PosS
        '
        Me.PosS.Location = New System.Drawing.Point(8, 514)
        Me.PosS.Name = "PosS"
        Me.PosS.Size = New System.Drawing.Size(37, 30)
        Me.PosS.TabIndex = 19
        Me.PosS.Text = "00:00"
        Me.PosS.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Sys
        '
        Me.Sys.BalloonTipText = "Double-Click here to show the Mediawees window"
        Me.Sys.ContextMenuStrip = Me.ContextMenuStrip1
        Me.Sys.Icon = CType(resources.GetObject("Sys.Icon"), System.Drawing.Icon)
        Me.Sys.Text = "GarleVik"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ShowToolStripMenuItem, Me.ToolStripSeparator1, Me.PlayPauseToolStripMenuItem, Me.StopToolStripMenuItem, Me.PreviousToolStripMenuItem, Me.NextToolStripMenuItem, Me.ReplayToolStripMenuItem, Me.ToolStripSeparator2, Me.QuitMediaweesToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(160, 202)
        '
        'ShowToolStripMenuItem
        '
        Me.ShowToolStripMenuItem.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ShowToolStripMenuItem.Name = "ShowToolStripMenuItem"
        Me.ShowToolStripMenuItem.Size = New System.Drawing.Size(159, 22)
        Me.ShowToolStripMenuItem.Text = "Show"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(156, 6)
        '
        'PlayPauseToolStripMenuItem
        '
        Me.PlayPauseToolStripMenuItem.Name = "PlayPauseToolStripMenuItem"
        Me.PlayPauseToolStripMenuItem.Size = New System.Drawing.Size(159, 22)
        Me.PlayPauseToolStripMenuItem.Text = "Play/Pause"
        '
        'StopToolStripMenuItem
        '
        Me.StopToolStripMenuItem.Name = "StopToolStripMenuItem"
        Me.StopToolStripMenuItem.Size = New System.Drawing.Size(159, 22)
        Me.StopToolStripMenuItem.Text = "Stop"
        '
        'PreviousToolStripMenuItem
        '
        Me.PreviousToolStripMenuItem.Name = "PreviousToolStripMenuItem"
        Me.PreviousToolStripMenuItem.Size = New System.Drawing.Size(159, 22)
        Me.PreviousToolStripMenuItem.Text = "Previous"
        '
        'NextToolStripMenuItem
        '
        Me.NextToolStripMenuItem.Name = "NextToolStripMenuItem"
        Me.NextToolStripMenuItem.Size = New System.Drawing.Size(159, 22)
        Me.NextToolStripMenuItem.Text = "Next"
        '
        'ReplayToolStripMenuItem
        '
        Me.ReplayToolStripMenuItem.AutoSize = False
        Me.ReplayToolStripMenuItem.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ReplayToolStripMenuItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ReplayToolStripMenuItem.Name = "ReplayToolStripMenuItem"
        Me.ReplayToolStripMenuItem.Size = New System.Drawing.Size(159, 32)
        Me.ReplayToolStripMenuItem.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(156, 6)
        '
        'QuitMediaweesToolStripMenuItem
        '
        Me.QuitMediaweesToolStripMenuItem.Name = "QuitMediaweesToolStripMenuItem"
        Me.QuitMediaweesToolStripMenuItem.Size = New System.Drawing.Size(159, 22)
        Me.QuitMediaweesToolStripMenuItem.Text = "Quit Mediawees"
        '
        'open
        '
        Me.open.Image = Global.GarleVik.My.Resources.Resources.folder
        Me.open.Location = New System.Drawing.Point(673, 12)
        Me.open.Name = "open"
        Me.open.Size = New System.Drawing.Size(55, 65)
        Me.open.TabIndex = 10
        Me.open.Text = "Open Playlist"
        Me.open.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.open.UseVisualStyleBackColor = True
        '
        'Button10
        '
        Me.Button10.Image = Global.GarleVik.My.Resources.Resources.db_remove
        Me.Button10.Location = New System.Drawing.Point(673, 363)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(55, 65)
        Me.Button10.TabIndex = 21
        Me.Button10.Text = "Remove Media"
        Me.Button10.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Button10.UseVisualStyleBackColor = True
        '
        'Button9
        '
        Me.Button9.BackgroundImage = Global.GarleVik.My.Resources.Resources.r0
        Me.Button9.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button9.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button9.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Button9.Location = New System.Drawing.Point(629, 514)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(39, 30)
        Me.Button9.TabIndex = 20
        Me.Button9.UseVisualStyleBackColor = True
        '
        'Button8
        '
        Me.Button8.Image = Global.GarleVik.My.Resources.Resources.document_open_2
        Me.Button8.Location = New System.Drawing.Point(673, 221)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(55, 65)
        Me.Button8.TabIndex = 20
        Me.Button8.Text = "Open Media"
        Me.Button8.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Button7
        '
        Me.Button7.Image = Global.GarleVik.My.Resources.Resources.db_add
        Me.Button7.Location = New System.Drawing.Point(673, 292)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(55, 65)
        Me.Button7.TabIndex = 20
        Me.Button7.Text = "Add Media"
        Me.Button7.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Button7.UseVisualStyleBackColor = True
        '
        'save
        '
        Me.save.Image = Global.GarleVik.My.Resources.Resources.save
        Me.save.Location = New System.Drawing.Point(673, 79)
        Me.save.Name = "save"
        Me.save.Size = New System.Drawing.Size(55, 65)
        Me.save.TabIndex = 17
        Me.save.Text = "Save Playlist"
        Me.save.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.save.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.BackColor = System.Drawing.Color.MediumBlue
        Me.Button6.FlatAppearance.BorderColor = System.Drawing.Color.Cyan
        Me.Button6.FlatAppearance.BorderSize = 2
        Me.Button6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button6.ForeColor = System.Drawing.Color.White
        Me.Button6.Image = Global.GarleVik.My.Resources.Resources.av_end
        Me.Button6.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button6.Location = New System.Drawing.Point(566, 550)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(102, 31)
        Me.Button6.TabIndex = 14
        Me.Button6.Text = "Next"
        Me.Button6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button6.UseVisualStyleBackColor = False
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.Color.MediumBlue
        Me.Button3.FlatAppearance.BorderColor = System.Drawing.Color.Cyan
        Me.Button3.FlatAppearance.BorderSize = 2
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button3.ForeColor = System.Drawing.Color.White
        Me.Button3.Image = Global.GarleVik.My.Resources.Resources.av_beginning
        Me.Button3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button3.Location = New System.Drawing.Point(458, 550)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(102, 31)
        Me.Button3.TabIndex = 13
        Me.Button3.Text = "Previous"
        Me.Button3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button3.UseVisualStyleBackColor = False
        '
        'newPlaylist
        '
        Me.newPlaylist.Image = Global.GarleVik.My.Resources.Resources.cd
        Me.newPlaylist.Location = New System.Drawing.Point(673, 150)
        Me.newPlaylist.Name = "newPlaylist"
        Me.newPlaylist.Size = New System.Drawing.Size(55, 65)
        Me.newPlaylist.TabIndex = 9
        Me.newPlaylist.Text = "New Playlist"
        Me.newPlaylist.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.newPlaylist.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.BackColor = System.Drawing.Color.MediumBlue
        Me.Button5.FlatAppearance.BorderColor = System.Drawing.Color.Cyan
        Me.Button5.FlatAppearance.BorderSize = 2
        Me.Button5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button5.ForeColor = System.Drawing.Color.White
        Me.Button5.Image = Global.GarleVik.My.Resources.Resources.av_mute
        Me.Button5.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button5.Location = New System.Drawing.Point(350, 550)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(102, 31)
        Me.Button5.TabIndex = 5
        Me.Button5.Text = "Mute"
        Me.Button5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button5.UseVisualStyleBackColor = False
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.Color.MediumBlue
        Me.Button4.FlatAppearance.BorderColor = System.Drawing.Color.Cyan
        Me.Button4.FlatAppearance.BorderSize = 2
        Me.Button4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button4.ForeColor = System.Drawing.Color.White
        Me.Button4.Image = Global.GarleVik.My.Resources.Resources.av_fast_forward
        Me.Button4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button4.Location = New System.Drawing.Point(242, 550)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(102, 31)
        Me.Button4.TabIndex = 4
        Me.Button4.Text = "FForward"
        Me.Button4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button4.UseVisualStyleBackColor = False
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.MediumBlue
        Me.Button2.FlatAppearance.BorderColor = System.Drawing.Color.Cyan
        Me.Button2.FlatAppearance.BorderSize = 2
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button2.ForeColor = System.Drawing.Color.White
        Me.Button2.Image = Global.GarleVik.My.Resources.Resources.media_playback_stop_3
        Me.Button2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button2.Location = New System.Drawing.Point(134, 550)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(102, 31)
        Me.Button2.TabIndex = 2
        Me.Button2.Text = "Stop"
        Me.Button2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button2.UseVisualStyleBackColor = False
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.MediumBlue
        Me.Button1.FlatAppearance.BorderColor = System.Drawing.Color.Cyan
        Me.Button1.FlatAppearance.BorderSize = 2
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.ForeColor = System.Drawing.Color.White
        Me.Button1.Image = Global.GarleVik.My.Resources.Resources.av_play
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(11, 550)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(117, 31)
        Me.Button1.TabIndex = 1
        Me.Button1.Text = "PlayPause"
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(731, 614)
        Me.Controls.Add(Me.open)
        Me.Controls.Add(Me.Button10)
        Me.Controls.Add(Me.Button9)
        Me.Controls.Add(Me.Button8)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.PosS)
        Me.Controls.Add(Me.DurS)
        Me.Controls.Add(Me.save)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.PlayL)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Dur)
        Me.Controls.Add(Me.Vol)
        Me.Controls.Add(Me.newPlaylist)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.MainPlayer)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.Text = "GarleVik"
        CType(Me.MainPlayer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MainPlayer As AxWMPLib.AxWindowsMediaPlayer
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents newPlaylist As System.Windows.Forms.Button
    Friend WithEvents open As System.Windows.Forms.Button
    Friend WithEvents Vol As gTrackBar.gTrackBar
    Friend WithEvents Dur As gTrackBar.gTrackBar
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents PlayL As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripProgressBar1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents ControlTimer As System.Windows.Forms.Timer
    Friend WithEvents save As System.Windows.Forms.Button
    Friend WithEvents DurS As System.Windows.Forms.Label
    Friend WithEvents PosS As System.Windows.Forms.Label
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents ToolStripDropDownButton1 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MinimizeToSystemTrayToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Sys As System.Windows.Forms.NotifyIcon
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ShowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PlayPauseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StopToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NextToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PreviousToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CheckForUpdatesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents QuitMediaweesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReplayToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
