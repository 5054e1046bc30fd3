<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOptions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOptions))
        Me.grpOpenSpeed = New System.Windows.Forms.GroupBox()
        Me.rdbSpeedFaster = New System.Windows.Forms.RadioButton()
        Me.rdbSpeedFast = New System.Windows.Forms.RadioButton()
        Me.rdbSpeedMedium = New System.Windows.Forms.RadioButton()
        Me.rdbSpeedSlow = New System.Windows.Forms.RadioButton()
        Me.rdbSpeedSlower = New System.Windows.Forms.RadioButton()
        Me.grpEntries = New System.Windows.Forms.GroupBox()
        Me.tsEntries = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbEntriesUp = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbEntriesAdd = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbEntriesRemove = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbEntriesDown = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.lstEntries = New BrightIdeasSoftware.ObjectListView()
        Me.OlvCName = New BrightIdeasSoftware.OLVColumn()
        Me.EntryRenderer = New QuickAccessBar.cListRenderer()
        Me.panMain = New System.Windows.Forms.Panel()
        Me.grpPositioning = New System.Windows.Forms.GroupBox()
        Me.rdbBottom = New System.Windows.Forms.RadioButton()
        Me.rdbRight = New System.Windows.Forms.RadioButton()
        Me.rdbLeft = New System.Windows.Forms.RadioButton()
        Me.rdbTop = New System.Windows.Forms.RadioButton()
        Me.grpColour = New System.Windows.Forms.GroupBox()
        Me.lblColour = New System.Windows.Forms.Label()
        Me.panColour = New QuickAccessBar.DBPanel()
        Me.grpAdditionalOptions = New System.Windows.Forms.GroupBox()
        Me.chkAlwaysOnTop = New System.Windows.Forms.CheckBox()
        Me.chkAutomaticAddOnChange = New System.Windows.Forms.CheckBox()
        Me.chkEnableSearchUpdate = New System.Windows.Forms.CheckBox()
        Me.chkAutoHide = New System.Windows.Forms.CheckBox()
        Me.grpDelay = New System.Windows.Forms.GroupBox()
        Me.rdbDelayShorter = New System.Windows.Forms.RadioButton()
        Me.rdbDelayShort = New System.Windows.Forms.RadioButton()
        Me.rdbDelayMedium = New System.Windows.Forms.RadioButton()
        Me.rdbDelayLong = New System.Windows.Forms.RadioButton()
        Me.rdbDelayLonger = New System.Windows.Forms.RadioButton()
        Me.tsMain = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbAbout = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbQuit = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.tslSpan = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbSave = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbCancel = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.timLoadEntries = New System.Windows.Forms.Timer(Me.components)
        Me.ttOptions = New System.Windows.Forms.ToolTip(Me.components)
        Me.grpPos = New System.Windows.Forms.GroupBox()
        Me.grpOpenSpeed.SuspendLayout()
        Me.grpEntries.SuspendLayout()
        Me.tsEntries.SuspendLayout()
        CType(Me.lstEntries, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panMain.SuspendLayout()
        Me.grpPositioning.SuspendLayout()
        Me.grpColour.SuspendLayout()
        Me.grpAdditionalOptions.SuspendLayout()
        Me.grpDelay.SuspendLayout()
        Me.tsMain.SuspendLayout()
        Me.grpPos.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpOpenSpeed
        '
        Me.grpOpenSpeed.BackColor = System.Drawing.Color.Black
        Me.grpOpenSpeed.Controls.Add(Me.rdbSpeedFaster)
        Me.grpOpenSpeed.Controls.Add(Me.rdbSpeedFast)
        Me.grpOpenSpeed.Controls.Add(Me.rdbSpeedMedium)
        Me.grpOpenSpeed.Controls.Add(Me.rdbSpeedSlow)
        Me.grpOpenSpeed.Controls.Add(Me.rdbSpeedSlower)
        Me.grpOpenSpeed.ForeColor = System.Drawing.Color.White
        resources.ApplyResources(Me.grpOpenSpeed, "grpOpenSpeed")
        Me.grpOpenSpeed.Name = "grpOpenSpeed"
        Me.grpOpenSpeed.TabStop = False
        '
        'rdbSpeedFaster
        '
        resources.ApplyResources(Me.rdbSpeedFaster, "rdbSpeedFaster")
        Me.rdbSpeedFaster.Name = "rdbSpeedFaster"
        Me.rdbSpeedFaster.UseCompatibleTextRendering = True
        Me.rdbSpeedFaster.UseVisualStyleBackColor = True
        '
        'rdbSpeedFast
        '
        resources.ApplyResources(Me.rdbSpeedFast, "rdbSpeedFast")
        Me.rdbSpeedFast.Name = "rdbSpeedFast"
        Me.rdbSpeedFast.UseCompatibleTextRendering = True
        Me.rdbSpeedFast.UseVisualStyleBackColor = True
        '
        'rdbSpeedMedium
        '
        resources.ApplyResources(Me.rdbSpeedMedium, "rdbSpeedMedium")
        Me.rdbSpeedMedium.Checked = True
        Me.rdbSpeedMedium.Name = "rdbSpeedMedium"
        Me.rdbSpeedMedium.TabStop = True
        Me.rdbSpeedMedium.UseCompatibleTextRendering = True
        Me.rdbSpeedMedium.UseVisualStyleBackColor = True
        '
        'rdbSpeedSlow
        '
        resources.ApplyResources(Me.rdbSpeedSlow, "rdbSpeedSlow")
        Me.rdbSpeedSlow.Name = "rdbSpeedSlow"
        Me.rdbSpeedSlow.UseCompatibleTextRendering = True
        Me.rdbSpeedSlow.UseVisualStyleBackColor = True
        '
        'rdbSpeedSlower
        '
        resources.ApplyResources(Me.rdbSpeedSlower, "rdbSpeedSlower")
        Me.rdbSpeedSlower.Name = "rdbSpeedSlower"
        Me.rdbSpeedSlower.UseCompatibleTextRendering = True
        Me.rdbSpeedSlower.UseVisualStyleBackColor = True
        '
        'grpEntries
        '
        Me.grpEntries.BackColor = System.Drawing.Color.Black
        Me.grpEntries.Controls.Add(Me.tsEntries)
        Me.grpEntries.Controls.Add(Me.lstEntries)
        Me.grpEntries.ForeColor = System.Drawing.Color.White
        resources.ApplyResources(Me.grpEntries, "grpEntries")
        Me.grpEntries.Name = "grpEntries"
        Me.grpEntries.TabStop = False
        '
        'tsEntries
        '
        resources.ApplyResources(Me.tsEntries, "tsEntries")
        Me.tsEntries.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsEntries.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.tsEntries.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator10, Me.tsbEntriesUp, Me.ToolStripSeparator14, Me.tsbEntriesAdd, Me.ToolStripSeparator11, Me.tsbEntriesRemove, Me.ToolStripSeparator12, Me.tsbEntriesDown, Me.ToolStripSeparator13})
        Me.tsEntries.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.VerticalStackWithOverflow
        Me.tsEntries.Name = "tsEntries"
        Me.tsEntries.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        '
        'ToolStripSeparator10
        '
        resources.ApplyResources(Me.ToolStripSeparator10, "ToolStripSeparator10")
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        '
        'tsbEntriesUp
        '
        resources.ApplyResources(Me.tsbEntriesUp, "tsbEntriesUp")
        Me.tsbEntriesUp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbEntriesUp.Name = "tsbEntriesUp"
        '
        'ToolStripSeparator14
        '
        resources.ApplyResources(Me.ToolStripSeparator14, "ToolStripSeparator14")
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        '
        'tsbEntriesAdd
        '
        resources.ApplyResources(Me.tsbEntriesAdd, "tsbEntriesAdd")
        Me.tsbEntriesAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbEntriesAdd.ForeColor = System.Drawing.Color.Black
        Me.tsbEntriesAdd.Image = My.Resources.Resources.Add
        Me.tsbEntriesAdd.Name = "tsbEntriesAdd"
        '
        'ToolStripSeparator11
        '
        resources.ApplyResources(Me.ToolStripSeparator11, "ToolStripSeparator11")
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        '
        'tsbEntriesRemove
        '
        resources.ApplyResources(Me.tsbEntriesRemove, "tsbEntriesRemove")
        Me.tsbEntriesRemove.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbEntriesRemove.ForeColor = System.Drawing.Color.Black
        Me.tsbEntriesRemove.Image = My.Resources.Resources.Remove
        Me.tsbEntriesRemove.Name = "tsbEntriesRemove"
        '
        'ToolStripSeparator12
        '
        resources.ApplyResources(Me.ToolStripSeparator12, "ToolStripSeparator12")
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        '
        'tsbEntriesDown
        '
        resources.ApplyResources(Me.tsbEntriesDown, "tsbEntriesDown")
        Me.tsbEntriesDown.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbEntriesDown.Image = My.Resources.Resources.Down
        Me.tsbEntriesDown.Name = "tsbEntriesDown"
        '
        'ToolStripSeparator13
        '
        resources.ApplyResources(Me.ToolStripSeparator13, "ToolStripSeparator13")
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        '
        'lstEntries
        '
        Me.lstEntries.AllColumns.Add(Me.OlvCName)
        Me.lstEntries.BackColor = System.Drawing.Color.Black
        Me.lstEntries.BackgroundImage = My.Resources.Resources.black
        Me.lstEntries.BackgroundImageTiled = True
        Me.lstEntries.CheckBoxes = True
        Me.lstEntries.CheckedAspectName = "IsUsed"
        Me.lstEntries.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.OlvCName})
        Me.lstEntries.ForeColor = System.Drawing.Color.White
        Me.lstEntries.FullRowSelect = True
        Me.lstEntries.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lstEntries.HeaderUsesThemes = False
        resources.ApplyResources(Me.lstEntries, "lstEntries")
        Me.lstEntries.MultiSelect = False
        Me.lstEntries.Name = "lstEntries"
        Me.lstEntries.OwnerDraw = True
        Me.lstEntries.ShowGroups = False
        Me.lstEntries.UseCompatibleStateImageBehavior = False
        Me.lstEntries.View = System.Windows.Forms.View.Details
        '
        'OlvCName
        '
        Me.OlvCName.AspectName = "Caption"
        Me.OlvCName.FillsFreeSpace = True
        Me.OlvCName.IsEditable = False
        Me.OlvCName.Renderer = Me.EntryRenderer
        resources.ApplyResources(Me.OlvCName, "OlvCName")
        '
        'panMain
        '
        resources.ApplyResources(Me.panMain, "panMain")
        Me.panMain.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panMain.Controls.Add(Me.grpPositioning)
        Me.panMain.Controls.Add(Me.grpColour)
        Me.panMain.Controls.Add(Me.grpAdditionalOptions)
        Me.panMain.Controls.Add(Me.grpDelay)
        Me.panMain.Controls.Add(Me.grpEntries)
        Me.panMain.Controls.Add(Me.grpOpenSpeed)
        Me.panMain.Name = "panMain"
        '
        'grpPositioning
        '
        Me.grpPositioning.Controls.Add(Me.grpPos)
        Me.grpPositioning.ForeColor = System.Drawing.Color.White
        resources.ApplyResources(Me.grpPositioning, "grpPositioning")
        Me.grpPositioning.Name = "grpPositioning"
        Me.grpPositioning.TabStop = False
        '
        'rdbBottom
        '
        resources.ApplyResources(Me.rdbBottom, "rdbBottom")
        Me.rdbBottom.Name = "rdbBottom"
        Me.rdbBottom.UseVisualStyleBackColor = True
        '
        'rdbRight
        '
        resources.ApplyResources(Me.rdbRight, "rdbRight")
        Me.rdbRight.Name = "rdbRight"
        Me.rdbRight.UseVisualStyleBackColor = True
        '
        'rdbLeft
        '
        resources.ApplyResources(Me.rdbLeft, "rdbLeft")
        Me.rdbLeft.Name = "rdbLeft"
        Me.rdbLeft.UseVisualStyleBackColor = True
        '
        'rdbTop
        '
        resources.ApplyResources(Me.rdbTop, "rdbTop")
        Me.rdbTop.Checked = True
        Me.rdbTop.Name = "rdbTop"
        Me.rdbTop.TabStop = True
        Me.rdbTop.UseVisualStyleBackColor = True
        '
        'grpColour
        '
        Me.grpColour.Controls.Add(Me.lblColour)
        Me.grpColour.Controls.Add(Me.panColour)
        Me.grpColour.ForeColor = System.Drawing.Color.White
        resources.ApplyResources(Me.grpColour, "grpColour")
        Me.grpColour.Name = "grpColour"
        Me.grpColour.TabStop = False
        '
        'lblColour
        '
        resources.ApplyResources(Me.lblColour, "lblColour")
        Me.lblColour.Name = "lblColour"
        '
        'panColour
        '
        Me.panColour.BackColor = System.Drawing.Color.White
        Me.panColour.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.panColour, "panColour")
        Me.panColour.Name = "panColour"
        Me.ttOptions.SetToolTip(Me.panColour, resources.GetString("panColour.ToolTip"))
        '
        'grpAdditionalOptions
        '
        Me.grpAdditionalOptions.Controls.Add(Me.chkAlwaysOnTop)
        Me.grpAdditionalOptions.Controls.Add(Me.chkAutomaticAddOnChange)
        Me.grpAdditionalOptions.Controls.Add(Me.chkEnableSearchUpdate)
        Me.grpAdditionalOptions.Controls.Add(Me.chkAutoHide)
        Me.grpAdditionalOptions.ForeColor = System.Drawing.Color.White
        resources.ApplyResources(Me.grpAdditionalOptions, "grpAdditionalOptions")
        Me.grpAdditionalOptions.Name = "grpAdditionalOptions"
        Me.grpAdditionalOptions.TabStop = False
        '
        'chkAlwaysOnTop
        '
        resources.ApplyResources(Me.chkAlwaysOnTop, "chkAlwaysOnTop")
        Me.chkAlwaysOnTop.Name = "chkAlwaysOnTop"
        Me.ttOptions.SetToolTip(Me.chkAlwaysOnTop, resources.GetString("chkAlwaysOnTop.ToolTip"))
        Me.chkAlwaysOnTop.UseVisualStyleBackColor = True
        '
        'chkAutomaticAddOnChange
        '
        resources.ApplyResources(Me.chkAutomaticAddOnChange, "chkAutomaticAddOnChange")
        Me.chkAutomaticAddOnChange.Name = "chkAutomaticAddOnChange"
        Me.ttOptions.SetToolTip(Me.chkAutomaticAddOnChange, resources.GetString("chkAutomaticAddOnChange.ToolTip"))
        Me.chkAutomaticAddOnChange.UseVisualStyleBackColor = True
        '
        'chkEnableSearchUpdate
        '
        resources.ApplyResources(Me.chkEnableSearchUpdate, "chkEnableSearchUpdate")
        Me.chkEnableSearchUpdate.Name = "chkEnableSearchUpdate"
        Me.ttOptions.SetToolTip(Me.chkEnableSearchUpdate, resources.GetString("chkEnableSearchUpdate.ToolTip"))
        Me.chkEnableSearchUpdate.UseVisualStyleBackColor = True
        '
        'chkAutoHide
        '
        resources.ApplyResources(Me.chkAutoHide, "chkAutoHide")
        Me.chkAutoHide.Name = "chkAutoHide"
        Me.ttOptions.SetToolTip(Me.chkAutoHide, resources.GetString("chkAutoHide.ToolTip"))
        Me.chkAutoHide.UseVisualStyleBackColor = True
        '
        'grpDelay
        '
        Me.grpDelay.BackColor = System.Drawing.Color.Black
        Me.grpDelay.Controls.Add(Me.rdbDelayShorter)
        Me.grpDelay.Controls.Add(Me.rdbDelayShort)
        Me.grpDelay.Controls.Add(Me.rdbDelayMedium)
        Me.grpDelay.Controls.Add(Me.rdbDelayLong)
        Me.grpDelay.Controls.Add(Me.rdbDelayLonger)
        Me.grpDelay.ForeColor = System.Drawing.Color.White
        resources.ApplyResources(Me.grpDelay, "grpDelay")
        Me.grpDelay.Name = "grpDelay"
        Me.grpDelay.TabStop = False
        '
        'rdbDelayShorter
        '
        resources.ApplyResources(Me.rdbDelayShorter, "rdbDelayShorter")
        Me.rdbDelayShorter.Name = "rdbDelayShorter"
        Me.rdbDelayShorter.UseCompatibleTextRendering = True
        Me.rdbDelayShorter.UseVisualStyleBackColor = True
        '
        'rdbDelayShort
        '
        resources.ApplyResources(Me.rdbDelayShort, "rdbDelayShort")
        Me.rdbDelayShort.Name = "rdbDelayShort"
        Me.rdbDelayShort.UseCompatibleTextRendering = True
        Me.rdbDelayShort.UseVisualStyleBackColor = True
        '
        'rdbDelayMedium
        '
        resources.ApplyResources(Me.rdbDelayMedium, "rdbDelayMedium")
        Me.rdbDelayMedium.Checked = True
        Me.rdbDelayMedium.Name = "rdbDelayMedium"
        Me.rdbDelayMedium.TabStop = True
        Me.rdbDelayMedium.UseCompatibleTextRendering = True
        Me.rdbDelayMedium.UseVisualStyleBackColor = True
        '
        'rdbDelayLong
        '
        resources.ApplyResources(Me.rdbDelayLong, "rdbDelayLong")
        Me.rdbDelayLong.Name = "rdbDelayLong"
        Me.rdbDelayLong.UseCompatibleTextRendering = True
        Me.rdbDelayLong.UseVisualStyleBackColor = True
        '
        'rdbDelayLonger
        '
        resources.ApplyResources(Me.rdbDelayLonger, "rdbDelayLonger")
        Me.rdbDelayLonger.Name = "rdbDelayLonger"
        Me.rdbDelayLonger.UseCompatibleTextRendering = True
        Me.rdbDelayLonger.UseVisualStyleBackColor = True
        '
        'tsMain
        '
        resources.ApplyResources(Me.tsMain, "tsMain")
        Me.tsMain.CanOverflow = False
        Me.tsMain.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsMain.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.tsMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator8, Me.tsbAbout, Me.ToolStripSeparator7, Me.tsbQuit, Me.ToolStripSeparator9, Me.tslSpan, Me.ToolStripSeparator2, Me.tsbSave, Me.ToolStripSeparator1, Me.tsbCancel, Me.ToolStripSeparator3})
        Me.tsMain.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.tsMain.Name = "tsMain"
        Me.tsMain.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        resources.ApplyResources(Me.ToolStripSeparator8, "ToolStripSeparator8")
        '
        'tsbAbout
        '
        resources.ApplyResources(Me.tsbAbout, "tsbAbout")
        Me.tsbAbout.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbAbout.Name = "tsbAbout"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        resources.ApplyResources(Me.ToolStripSeparator7, "ToolStripSeparator7")
        '
        'tsbQuit
        '
        resources.ApplyResources(Me.tsbQuit, "tsbQuit")
        Me.tsbQuit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbQuit.Name = "tsbQuit"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        resources.ApplyResources(Me.ToolStripSeparator9, "ToolStripSeparator9")
        '
        'tslSpan
        '
        resources.ApplyResources(Me.tslSpan, "tslSpan")
        Me.tslSpan.Name = "tslSpan"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        '
        'tsbSave
        '
        resources.ApplyResources(Me.tsbSave, "tsbSave")
        Me.tsbSave.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbSave.Name = "tsbSave"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'tsbCancel
        '
        resources.ApplyResources(Me.tsbCancel, "tsbCancel")
        Me.tsbCancel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbCancel.Name = "tsbCancel"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        resources.ApplyResources(Me.ToolStripSeparator3, "ToolStripSeparator3")
        '
        'timLoadEntries
        '
        Me.timLoadEntries.Interval = 500
        '
        'grpPos
        '
        Me.grpPos.Controls.Add(Me.rdbLeft)
        Me.grpPos.Controls.Add(Me.rdbTop)
        Me.grpPos.Controls.Add(Me.rdbBottom)
        Me.grpPos.Controls.Add(Me.rdbRight)
        resources.ApplyResources(Me.grpPos, "grpPos")
        Me.grpPos.Name = "grpPos"
        Me.grpPos.TabStop = False
        '
        'frmOptions
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Black
        Me.Controls.Add(Me.tsMain)
        Me.Controls.Add(Me.panMain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOptions"
        Me.ShowInTaskbar = False
        Me.TopMost = True
        Me.grpOpenSpeed.ResumeLayout(False)
        Me.grpOpenSpeed.PerformLayout()
        Me.grpEntries.ResumeLayout(False)
        Me.tsEntries.ResumeLayout(False)
        Me.tsEntries.PerformLayout()
        CType(Me.lstEntries, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panMain.ResumeLayout(False)
        Me.grpPositioning.ResumeLayout(False)
        Me.grpColour.ResumeLayout(False)
        Me.grpColour.PerformLayout()
        Me.grpAdditionalOptions.ResumeLayout(False)
        Me.grpAdditionalOptions.PerformLayout()
        Me.grpDelay.ResumeLayout(False)
        Me.grpDelay.PerformLayout()
        Me.tsMain.ResumeLayout(False)
        Me.tsMain.PerformLayout()
        Me.grpPos.ResumeLayout(False)
        Me.grpPos.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpOpenSpeed As System.Windows.Forms.GroupBox
    Friend WithEvents grpEntries As System.Windows.Forms.GroupBox
    Friend WithEvents panMain As System.Windows.Forms.Panel
    Friend WithEvents tsMain As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbCancel As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents rdbSpeedFast As System.Windows.Forms.RadioButton
    Friend WithEvents rdbSpeedMedium As System.Windows.Forms.RadioButton
    Friend WithEvents rdbSpeedSlow As System.Windows.Forms.RadioButton
    Friend WithEvents rdbSpeedSlower As System.Windows.Forms.RadioButton
    Friend WithEvents rdbSpeedFaster As System.Windows.Forms.RadioButton
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbAbout As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tslSpan As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tsbQuit As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents grpDelay As System.Windows.Forms.GroupBox
    Friend WithEvents rdbDelayShorter As System.Windows.Forms.RadioButton
    Friend WithEvents rdbDelayShort As System.Windows.Forms.RadioButton
    Friend WithEvents rdbDelayMedium As System.Windows.Forms.RadioButton
    Friend WithEvents rdbDelayLong As System.Windows.Forms.RadioButton
    Friend WithEvents rdbDelayLonger As System.Windows.Forms.RadioButton
    Friend WithEvents grpAdditionalOptions As System.Windows.Forms.GroupBox
    Friend WithEvents chkAutoHide As System.Windows.Forms.CheckBox
    Friend WithEvents chkEnableSearchUpdate As System.Windows.Forms.CheckBox
    Friend WithEvents tsEntries As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbEntriesUp As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbEntriesAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbEntriesRemove As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbEntriesDown As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents timLoadEntries As System.Windows.Forms.Timer
    Friend WithEvents lstEntries As BrightIdeasSoftware.ObjectListView
    Friend WithEvents OlvCName As BrightIdeasSoftware.OLVColumn
    Friend WithEvents EntryRenderer As cListRenderer
    Friend WithEvents grpColour As System.Windows.Forms.GroupBox
    Friend WithEvents panColour As DBPanel
    Friend WithEvents lblColour As System.Windows.Forms.Label
    Friend WithEvents chkAutomaticAddOnChange As System.Windows.Forms.CheckBox
    Friend WithEvents ttOptions As System.Windows.Forms.ToolTip
    Friend WithEvents grpPositioning As System.Windows.Forms.GroupBox
    Friend WithEvents rdbBottom As System.Windows.Forms.RadioButton
    Friend WithEvents rdbRight As System.Windows.Forms.RadioButton
    Friend WithEvents rdbLeft As System.Windows.Forms.RadioButton
    Friend WithEvents rdbTop As System.Windows.Forms.RadioButton
    Friend WithEvents chkAlwaysOnTop As System.Windows.Forms.CheckBox
    Friend WithEvents grpPos As System.Windows.Forms.GroupBox
End Class
