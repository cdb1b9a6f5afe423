Option Strict Off
Option Explicit On

Partial Public Class TaskTreeList
	Inherits DevExpress.XtraEditors.XtraUserControl
	
	
	
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponentPart5()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(TaskTreeList))
        '
        'spinDaysCount
        '
        Dim RepositoryItemButtonEdit16 As DevExpress.XtraEditors.Controls.EditorButton
        RepositoryItemButtonEdit16 = New DevExpress.XtraEditors.Controls.EditorButton
        Me.spinDaysCount.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {RepositoryItemButtonEdit16})
        Me.spinDaysCount.Properties.IsFloatValue = False
        CType(Me.spinDaysCount.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).Mask.EditMask = "N00"
        Me.spinDaysCount.Properties.MaxValue = New Decimal(New Integer() {10, 0, 0, 0})
        Me.spinDaysCount.Properties.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        CType(Me.spinDaysCount.Properties, DevExpress.XtraEditors.Repository.RepositoryItemBaseSpinEdit).UseCtrlIncrement = False
        Me.spinDaysCount.Size = New System.Drawing.Size(75, 20)
        Me.spinDaysCount.TabIndex = 43
        '
        'pnlCalLeft
        '
        Me.pnlCalLeft.Controls.Add(Me.lblLabel4)
        Me.pnlCalLeft.Controls.Add(Me.cboCalViewType)
        Me.pnlCalLeft.Controls.Add(Me.cmdCalToday)
        Me.pnlCalLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlCalLeft.Location = New System.Drawing.Point(0, 0)
        Me.pnlCalLeft.Name = "pnlCalLeft"
        Me.pnlCalLeft.Size = New System.Drawing.Size(203, 120)
        Me.pnlCalLeft.TabIndex = 0
        '
        'lblLabel4
        '
        Me.lblLabel4.AutoSize = True
        Me.lblLabel4.Location = New System.Drawing.Point(76, 7)
        Me.lblLabel4.Name = "lblLabel4"
        Me.lblLabel4.Size = New System.Drawing.Size(35, 17)
        Me.lblLabel4.TabIndex = 2
        Me.lblLabel4.Text = "Show:"
        '
        'cboCalViewType
        '
        Me.cboCalViewType.EditValue = "Work Week"
        Me.cboCalViewType.Location = New System.Drawing.Point(116, 4)
        Me.cboCalViewType.Name = "cboCalViewType"
        Me.cboCalViewType.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboCalViewType.Properties.Items.AddRange(New Object() {"Daily", "Week", "Month", "Work Week"})
        CType(Me.cboCalViewType.Properties, DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit).TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cboCalViewType.Size = New System.Drawing.Size(84, 20)
        Me.cboCalViewType.TabIndex = 1
        '
        'cmdCalToday
        '
        Me.cmdCalToday.Image = CType(resources.GetObject("cmdCalToday.Image"), System.Drawing.Image)
        Me.cmdCalToday.Location = New System.Drawing.Point(4, 2)
        Me.cmdCalToday.Name = "cmdCalToday"
        Me.cmdCalToday.Size = New System.Drawing.Size(64, 24)
        Me.cmdCalToday.TabIndex = 0
        Me.cmdCalToday.Text = "Today"
        '
        'TabChange_TEMP
        '
        Me.TabChange_TEMP.AutoReset = False
        Me.TabChange_TEMP.Enabled = True
        Me.TabChange_TEMP.SynchronizingObject = Me
        '
        'splitterDetails
        '
        Me.splitterDetails.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.splitterDetails.Location = New System.Drawing.Point(1, 550)
        Me.splitterDetails.Name = "splitterDetails"
        Me.splitterDetails.Size = New System.Drawing.Size(1272, 4)
        Me.splitterDetails.TabIndex = 40
        Me.splitterDetails.TabStop = False
        '
        'TaskTreeList
        '
        Me.Controls.Add(Me.splitterDetails)
        Me.Controls.Add(Me.tabMain)
        Me.Controls.Add(Me.popupContainerForecolor)
        Me.Controls.Add(Me._ReminderDates)
        Me.Controls.Add(Me.popupProperties)
        Me.Controls.Add(Me.pnlQuickAdd)
        Me.Controls.Add(Me.popupContainerControlFilter)
        Me.Controls.Add(Me.popupContainerBackcolor)
        Me.Controls.Add(Me.iconContainer)
        Me.Controls.Add(Me.tabTaskDetails)
        Me.Controls.Add(Me.hideContainerRight)
        Me.Controls.Add(Me.pnlTree)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.DockPadding.All = 1
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpProvider1.SetHelpKeyword(Me, "Creating_a_new_task.htm")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "TaskTreeList"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.Size = New System.Drawing.Size(1296, 728)
        CType(Me.treeList1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.checkEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.priorityEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.duedateEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.categoryCombo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.importanceCombo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OwnerCombo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusCombo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.popupContainerBackcolor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.popupContainerBackcolor.ResumeLayout(False)
        CType(Me.popupContainerForecolor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.popupContainerForecolor.ResumeLayout(False)
        CType(Me.puOptions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.puColumns, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.popupProperties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.popupProperties.ResumeLayout(False)
        CType(Me.colorFontColor.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFont.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.colorPropFolders.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.categoryToolbarCombo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ownerToolbarCombo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.statusToolbarCombo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.priorityToolbarCombo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.percentToolbarCombo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.containerEditFilter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.popupContainerControlFilter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.popupContainerControlFilter.ResumeLayout(False)
        CType(Me.cboCompletedFilter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPriority.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dockManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.hideContainerRight.ResumeLayout(False)
        Me.dockDateRange.ResumeLayout(False)
        Me.DockPanel1_Container.ResumeLayout(False)
        CType(Me.dateNavigator1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._ReminderDates, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._ReminderStorage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlDates, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDates.ResumeLayout(False)
        CType(Me.cboDateType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.iconContainer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.iconContainer.ResumeLayout(False)
        CType(Me.columnCaptionEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemColorEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemColorEdit2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemPopupContainerEdit2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.puGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlQuickAdd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlQuickAdd.ResumeLayout(False)
        Me.pnlListRecursively.ResumeLayout(False)
        CType(Me.chkListRecursively.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSubTask.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtQuickAdd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtQuickAdd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlNotice.ResumeLayout(False)
        CType(Me.tmrCalendarDates, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.puColumnEdit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTree.ResumeLayout(False)
        Me.pnlCustomLayout.ResumeLayout(False)
        CType(Me.tabTaskDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabTaskDetails.ResumeLayout(False)
        Me.tabNotes.ResumeLayout(False)
        Me.tabDescription.ResumeLayout(False)
        Me.tabAttachments.ResumeLayout(False)
        CType(Me.tabMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabMain.ResumeLayout(False)
        Me.tabCalendar.ResumeLayout(False)
        CType(Me.cal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.calStorage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dateNavDaily, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.groupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlCalMain.ResumeLayout(False)
        Me.pnlCalMonth.ResumeLayout(False)
        CType(Me.chkCompressWeekEnd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowWeekend.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spinWeekCount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlCalWorkWeek.ResumeLayout(False)
        CType(Me.chkWorkWeekWorkTimeOnly.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.weekDaysCheckEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlCalDaily.ResumeLayout(False)
        CType(Me.chkShowWorkTimeOnly.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spinDaysCount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlCalLeft.ResumeLayout(False)
        CType(Me.cboCalViewType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TabChange_TEMP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
