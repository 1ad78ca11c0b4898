<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmMain
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try

            If disposing AndAlso Me.components IsNot Nothing Then
                Me.components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmMain))
        Me.tmrStackLightReset = New System.Windows.Forms.Timer(Me.components)
        Me.lblIOStatus = New System.Windows.Forms.Label()
        Me.picDorreLio = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.lblRFIDState = New System.Windows.Forms.Label()
        Me.lblReaderStatus = New System.Windows.Forms.Label()
        Me.lblCoreStatus = New System.Windows.Forms.Label()
        Me.tmrStatusFlasher = New System.Windows.Forms.Timer(Me.components)
        Me.tmrDisableReadDelay = New System.Windows.Forms.Timer(Me.components)
        Me.colWidth = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colHeight = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colType = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colComponent = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colAssembly = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.col_Id = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gvTags = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colJobNbr = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colScannedSuccess = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colTID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colExpected = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcTags = New DevExpress.XtraGrid.GridControl()
        Me.DsTagDataBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DsTagData = New DorreLio.ShippingPortal.dsTagData()
        Me.btnMenu = New System.Windows.Forms.Button()
        Me.tmrReaderStartupExpire = New System.Windows.Forms.Timer(Me.components)
        Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSep1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuTags = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSep2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.lblStationName = New System.Windows.Forms.Label()
        Me.btnSubmit = New System.Windows.Forms.Button()
        Me.txtJobNbr = New System.Windows.Forms.TextBox()
        Me.lblJobNbr = New System.Windows.Forms.Label()
        Me.btnUnloadTag = New System.Windows.Forms.Button()
        Me.lblDestination = New System.Windows.Forms.Label()
        Me.cbDestination = New System.Windows.Forms.ComboBox()
        Me.tmrCountResetCheck = New System.Windows.Forms.Timer(Me.components)
        Me.lblExpectedScans = New System.Windows.Forms.Label()
        Me.lblUnexpectedScans = New System.Windows.Forms.Label()
        Me.lblTotalItems = New System.Windows.Forms.Label()
        Me.lblTagCount = New System.Windows.Forms.Label()
        CType(Me.picDorreLio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvTags, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gcTags, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsTagDataBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsTagData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'tmrStackLightReset
        '
        Me.tmrStackLightReset.Interval = 1500
        '
        'lblIOStatus
        '
        Me.lblIOStatus.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblIOStatus.BackColor = System.Drawing.Color.Red
        Me.lblIOStatus.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIOStatus.Location = New System.Drawing.Point(644, 682)
        Me.lblIOStatus.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblIOStatus.Name = "lblIOStatus"
        Me.lblIOStatus.Size = New System.Drawing.Size(184, 62)
        Me.lblIOStatus.TabIndex = 172
        Me.lblIOStatus.Tag = "G120 IO => {0}"
        Me.lblIOStatus.Text = "Connecting"
        Me.lblIOStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'picDorreLio
        '
        Me.picDorreLio.BackColor = System.Drawing.SystemColors.ControlText
        Me.picDorreLio.Image = My.Resources.MECC_Logo_White_Horz
        Me.picDorreLio.Location = New System.Drawing.Point(4, 11)
        Me.picDorreLio.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.picDorreLio.Name = "picDorreLio"
        Me.picDorreLio.Size = New System.Drawing.Size(205, 89)
        Me.picDorreLio.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picDorreLio.TabIndex = 171
        Me.picDorreLio.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.PictureBox2.Image = My.Resources.Apex_Logo_11_30_17_cmyk_MASTER
        Me.PictureBox2.Location = New System.Drawing.Point(756, 11)
        Me.PictureBox2.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(205, 89)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 170
        Me.PictureBox2.TabStop = False
        '
        'lblRFIDState
        '
        Me.lblRFIDState.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblRFIDState.BackColor = System.Drawing.Color.Red
        Me.lblRFIDState.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRFIDState.Location = New System.Drawing.Point(425, 682)
        Me.lblRFIDState.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblRFIDState.Name = "lblRFIDState"
        Me.lblRFIDState.Size = New System.Drawing.Size(211, 62)
        Me.lblRFIDState.TabIndex = 169
        Me.lblRFIDState.Tag = "RFID => {0}"
        Me.lblRFIDState.Text = "RFID State"
        Me.lblRFIDState.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblReaderStatus
        '
        Me.lblReaderStatus.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblReaderStatus.BackColor = System.Drawing.Color.Red
        Me.lblReaderStatus.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReaderStatus.Location = New System.Drawing.Point(207, 682)
        Me.lblReaderStatus.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblReaderStatus.Name = "lblReaderStatus"
        Me.lblReaderStatus.Size = New System.Drawing.Size(211, 62)
        Me.lblReaderStatus.TabIndex = 168
        Me.lblReaderStatus.Tag = "Reader => {0}"
        Me.lblReaderStatus.Text = "Connecting"
        Me.lblReaderStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCoreStatus
        '
        Me.lblCoreStatus.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblCoreStatus.BackColor = System.Drawing.Color.Red
        Me.lblCoreStatus.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCoreStatus.Location = New System.Drawing.Point(15, 682)
        Me.lblCoreStatus.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblCoreStatus.Name = "lblCoreStatus"
        Me.lblCoreStatus.Size = New System.Drawing.Size(184, 62)
        Me.lblCoreStatus.TabIndex = 167
        Me.lblCoreStatus.Tag = "Core => {0}"
        Me.lblCoreStatus.Text = "Connecting"
        Me.lblCoreStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tmrStatusFlasher
        '
        Me.tmrStatusFlasher.Interval = 500
        '
        'tmrDisableReadDelay
        '
        Me.tmrDisableReadDelay.Interval = 1500
        '
        'colWidth
        '
        Me.colWidth.AppearanceCell.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colWidth.AppearanceCell.Options.UseFont = True
        Me.colWidth.AppearanceCell.Options.UseTextOptions = True
        Me.colWidth.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.colWidth.AppearanceHeader.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colWidth.AppearanceHeader.Options.UseFont = True
        Me.colWidth.Caption = "Width"
        Me.colWidth.FieldName = "Width"
        Me.colWidth.MinWidth = 27
        Me.colWidth.Name = "colWidth"
        Me.colWidth.Visible = True
        Me.colWidth.VisibleIndex = 5
        Me.colWidth.Width = 145
        '
        'colHeight
        '
        Me.colHeight.AppearanceCell.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colHeight.AppearanceCell.Options.UseFont = True
        Me.colHeight.AppearanceCell.Options.UseTextOptions = True
        Me.colHeight.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.colHeight.AppearanceHeader.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colHeight.AppearanceHeader.Options.UseFont = True
        Me.colHeight.Caption = "Height"
        Me.colHeight.FieldName = "Height"
        Me.colHeight.MinWidth = 27
        Me.colHeight.Name = "colHeight"
        Me.colHeight.Visible = True
        Me.colHeight.VisibleIndex = 4
        Me.colHeight.Width = 125
        '
        'colType
        '
        Me.colType.AppearanceCell.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colType.AppearanceCell.Options.UseFont = True
        Me.colType.AppearanceHeader.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colType.AppearanceHeader.Options.UseFont = True
        Me.colType.Caption = "Type"
        Me.colType.FieldName = "Type"
        Me.colType.MinWidth = 27
        Me.colType.Name = "colType"
        Me.colType.Visible = True
        Me.colType.VisibleIndex = 3
        Me.colType.Width = 197
        '
        'colComponent
        '
        Me.colComponent.AppearanceCell.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colComponent.AppearanceCell.Options.UseFont = True
        Me.colComponent.AppearanceHeader.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colComponent.AppearanceHeader.Options.UseFont = True
        Me.colComponent.Caption = "Component"
        Me.colComponent.FieldName = "Component"
        Me.colComponent.MinWidth = 25
        Me.colComponent.Name = "colComponent"
        Me.colComponent.Visible = True
        Me.colComponent.VisibleIndex = 2
        Me.colComponent.Width = 148
        '
        'colAssembly
        '
        Me.colAssembly.AppearanceCell.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colAssembly.AppearanceCell.Options.UseFont = True
        Me.colAssembly.AppearanceHeader.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colAssembly.AppearanceHeader.Options.UseFont = True
        Me.colAssembly.Caption = "Assembly"
        Me.colAssembly.FieldName = "Assembly"
        Me.colAssembly.MinWidth = 25
        Me.colAssembly.Name = "colAssembly"
        Me.colAssembly.Visible = True
        Me.colAssembly.VisibleIndex = 1
        Me.colAssembly.Width = 129
        '
        'col_Id
        '
        Me.col_Id.AppearanceCell.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.col_Id.AppearanceCell.Options.UseFont = True
        Me.col_Id.Caption = "Id"
        Me.col_Id.FieldName = "Id"
        Me.col_Id.MinWidth = 27
        Me.col_Id.Name = "col_Id"
        Me.col_Id.Width = 100
        '
        'gvTags
        '
        Me.gvTags.Appearance.HeaderPanel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gvTags.Appearance.HeaderPanel.Options.UseFont = True
        Me.gvTags.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.col_Id, Me.colJobNbr, Me.colAssembly, Me.colComponent, Me.colType, Me.colHeight, Me.colWidth, Me.colScannedSuccess, Me.colTID, Me.colExpected})
        Me.gvTags.DetailHeight = 431
        Me.gvTags.GridControl = Me.gcTags
        Me.gvTags.HorzScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Always
        Me.gvTags.Name = "gvTags"
        Me.gvTags.OptionsBehavior.Editable = False
        Me.gvTags.OptionsEditForm.PopupEditFormWidth = 1067
        Me.gvTags.OptionsFind.AllowFindPanel = False
        Me.gvTags.OptionsFind.FindPanelLocation = DevExpress.XtraGrid.Views.Grid.GridFindPanelLocation.GroupPanel
        Me.gvTags.OptionsMenu.EnableFooterMenu = False
        Me.gvTags.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvTags.OptionsView.ColumnAutoWidth = False
        Me.gvTags.OptionsView.ColumnHeaderAutoHeight = DevExpress.Utils.DefaultBoolean.[True]
        Me.gvTags.OptionsView.ShowGroupPanel = False
        '
        'colJobNbr
        '
        Me.colJobNbr.AppearanceCell.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colJobNbr.AppearanceCell.Options.UseFont = True
        Me.colJobNbr.AppearanceHeader.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colJobNbr.AppearanceHeader.Options.UseFont = True
        Me.colJobNbr.Caption = "Job Nbr"
        Me.colJobNbr.FieldName = "JobNbr"
        Me.colJobNbr.MinWidth = 27
        Me.colJobNbr.Name = "colJobNbr"
        Me.colJobNbr.Visible = True
        Me.colJobNbr.VisibleIndex = 0
        Me.colJobNbr.Width = 127
        '
        'colScannedSuccess
        '
        Me.colScannedSuccess.Caption = "ScannedSuccess"
        Me.colScannedSuccess.FieldName = "ScannedSuccess"
        Me.colScannedSuccess.MinWidth = 27
        Me.colScannedSuccess.Name = "colScannedSuccess"
        Me.colScannedSuccess.Width = 100
        '
        'colTID
        '
        Me.colTID.Caption = "TID"
        Me.colTID.FieldName = "TID"
        Me.colTID.MinWidth = 27
        Me.colTID.Name = "colTID"
        Me.colTID.Width = 100
        '
        'colExpected
        '
        Me.colExpected.Caption = "Expected"
        Me.colExpected.FieldName = "Expected"
        Me.colExpected.MinWidth = 27
        Me.colExpected.Name = "colExpected"
        Me.colExpected.Width = 100
        '
        'gcTags
        '
        Me.gcTags.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
        Or System.Windows.Forms.AnchorStyles.Left) _
        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gcTags.DataMember = "TagData"
        Me.gcTags.DataSource = Me.DsTagDataBindingSource
        Me.gcTags.EmbeddedNavigator.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.gcTags.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gcTags.Location = New System.Drawing.Point(12, 222)
        Me.gcTags.MainView = Me.gvTags
        Me.gcTags.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.gcTags.Name = "gcTags"
        Me.gcTags.Size = New System.Drawing.Size(933, 437)
        Me.gcTags.TabIndex = 165
        Me.gcTags.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvTags})
        '
        'DsTagDataBindingSource
        '
        Me.DsTagDataBindingSource.DataSource = Me.DsTagData
        Me.DsTagDataBindingSource.Position = 0
        '
        'DsTagData
        '
        Me.DsTagData.DataSetName = "dsTagData"
        Me.DsTagData.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'btnMenu
        '
        Me.btnMenu.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMenu.BackColor = System.Drawing.Color.LightSteelBlue
        Me.btnMenu.Font = New System.Drawing.Font("Arial", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMenu.Image = CType(resources.GetObject("btnMenu.Image"), System.Drawing.Image)
        Me.btnMenu.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnMenu.Location = New System.Drawing.Point(732, 682)
        Me.btnMenu.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnMenu.Name = "btnMenu"
        Me.btnMenu.Padding = New System.Windows.Forms.Padding(13, 0, 0, 0)
        Me.btnMenu.Size = New System.Drawing.Size(219, 71)
        Me.btnMenu.TabIndex = 162
        Me.btnMenu.Text = "Menu"
        Me.btnMenu.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnMenu.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnMenu.UseVisualStyleBackColor = False
        '
        'tmrReaderStartupExpire
        '
        Me.tmrReaderStartupExpire.Interval = 15000
        '
        'mnuExit
        '
        Me.mnuExit.Name = "mnuExit"
        Me.mnuExit.Size = New System.Drawing.Size(250, 40)
        Me.mnuExit.Text = "Exit"
        '
        'mnuSep1
        '
        Me.mnuSep1.Name = "mnuSep1"
        Me.mnuSep1.Size = New System.Drawing.Size(247, 6)
        '
        'mnuOptions
        '
        Me.mnuOptions.Name = "mnuOptions"
        Me.mnuOptions.Size = New System.Drawing.Size(250, 40)
        Me.mnuOptions.Text = "Options..."
        '
        'cmsMenu
        '
        Me.cmsMenu.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmsMenu.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.cmsMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOptions, Me.mnuSep1, Me.mnuTags, Me.mnuSep2, Me.mnuExit})
        Me.cmsMenu.Name = "cmsMenu"
        Me.cmsMenu.Size = New System.Drawing.Size(251, 136)
        '
        'mnuTags
        '
        Me.mnuTags.Name = "mnuTags"
        Me.mnuTags.Size = New System.Drawing.Size(250, 40)
        Me.mnuTags.Text = "Tag Report"
        '
        'mnuSep2
        '
        Me.mnuSep2.Name = "mnuSep2"
        Me.mnuSep2.Size = New System.Drawing.Size(247, 6)
        '
        'btnClear
        '
        Me.btnClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClear.BackColor = System.Drawing.Color.LightSteelBlue
        Me.btnClear.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClear.Location = New System.Drawing.Point(563, 682)
        Me.btnClear.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(161, 71)
        Me.btnClear.TabIndex = 166
        Me.btnClear.Text = "Clear"
        Me.btnClear.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClear.UseVisualStyleBackColor = False
        '
        'lblStationName
        '
        Me.lblStationName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblStationName.BackColor = System.Drawing.SystemColors.Control
        Me.lblStationName.Font = New System.Drawing.Font("Arial", 36.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStationName.Location = New System.Drawing.Point(216, 15)
        Me.lblStationName.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblStationName.Name = "lblStationName"
        Me.lblStationName.Size = New System.Drawing.Size(533, 68)
        Me.lblStationName.TabIndex = 164
        Me.lblStationName.Tag = ""
        Me.lblStationName.Text = "Shipping Portal"
        Me.lblStationName.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'btnSubmit
        '
        Me.btnSubmit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSubmit.BackColor = System.Drawing.Color.LightSteelBlue
        Me.btnSubmit.Font = New System.Drawing.Font("Arial", 16.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSubmit.Location = New System.Drawing.Point(553, 106)
        Me.btnSubmit.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnSubmit.Name = "btnSubmit"
        Me.btnSubmit.Size = New System.Drawing.Size(181, 65)
        Me.btnSubmit.TabIndex = 175
        Me.btnSubmit.Text = "Submit"
        Me.btnSubmit.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btnSubmit.UseVisualStyleBackColor = False
        '
        'txtJobNbr
        '
        Me.txtJobNbr.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtJobNbr.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtJobNbr.Location = New System.Drawing.Point(295, 116)
        Me.txtJobNbr.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtJobNbr.Name = "txtJobNbr"
        Me.txtJobNbr.Size = New System.Drawing.Size(251, 41)
        Me.txtJobNbr.TabIndex = 174
        '
        'lblJobNbr
        '
        Me.lblJobNbr.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblJobNbr.AutoSize = True
        Me.lblJobNbr.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblJobNbr.Location = New System.Drawing.Point(180, 118)
        Me.lblJobNbr.Name = "lblJobNbr"
        Me.lblJobNbr.Size = New System.Drawing.Size(103, 36)
        Me.lblJobNbr.TabIndex = 173
        Me.lblJobNbr.Text = "Job Nbr"
        '
        'btnUnloadTag
        '
        Me.btnUnloadTag.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnUnloadTag.BackColor = System.Drawing.Color.LightSteelBlue
        Me.btnUnloadTag.Enabled = False
        Me.btnUnloadTag.Font = New System.Drawing.Font("Arial", 16.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnUnloadTag.Location = New System.Drawing.Point(743, 106)
        Me.btnUnloadTag.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnUnloadTag.Name = "btnUnloadTag"
        Me.btnUnloadTag.Size = New System.Drawing.Size(205, 65)
        Me.btnUnloadTag.TabIndex = 176
        Me.btnUnloadTag.Text = "Unload Tag"
        Me.btnUnloadTag.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnUnloadTag.UseVisualStyleBackColor = False
        '
        'lblDestination
        '
        Me.lblDestination.AutoSize = True
        Me.lblDestination.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDestination.Location = New System.Drawing.Point(15, 118)
        Me.lblDestination.Name = "lblDestination"
        Me.lblDestination.Size = New System.Drawing.Size(184, 36)
        Me.lblDestination.TabIndex = 177
        Me.lblDestination.Text = "Destination"
        '
        'cbDestination
        '
        Me.cbDestination.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbDestination.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbDestination.FormattingEnabled = True
        Me.cbDestination.Items.AddRange(New Object() {"Unloading", "No Test"})
        Me.cbDestination.Location = New System.Drawing.Point(212, 118)
        Me.cbDestination.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cbDestination.Name = "cbDestination"
        Me.cbDestination.Size = New System.Drawing.Size(204, 38)
        Me.cbDestination.TabIndex = 178
        '
        'tmrCountResetCheck
        '
        Me.tmrCountResetCheck.Interval = 60000
        '
        'lblExpectedScans
        '
        Me.lblExpectedScans.AutoSize = True
        Me.lblExpectedScans.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblExpectedScans.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExpectedScans.Location = New System.Drawing.Point(431, 175)
        Me.lblExpectedScans.Name = "lblExpectedScans"
        Me.lblExpectedScans.Size = New System.Drawing.Size(262, 38)
        Me.lblExpectedScans.TabIndex = 179
        Me.lblExpectedScans.Tag = "Expected Scan Items: {0}"
        Me.lblExpectedScans.Text = "Expected Scan Items: 0"
        '
        'lblUnexpectedScans
        '
        Me.lblUnexpectedScans.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblUnexpectedScans.AutoSize = True
        Me.lblUnexpectedScans.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblUnexpectedScans.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUnexpectedScans.Location = New System.Drawing.Point(527, 175)
        Me.lblUnexpectedScans.Name = "lblUnexpectedScans"
        Me.lblUnexpectedScans.Size = New System.Drawing.Size(306, 38)
        Me.lblUnexpectedScans.TabIndex = 180
        Me.lblUnexpectedScans.Tag = "Unexpected Scan Items: {0}"
        Me.lblUnexpectedScans.Text = "Unexpected Scan Items: 0"
        '
        'lblTotalItems
        '
        Me.lblTotalItems.AutoSize = True
        Me.lblTotalItems.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTotalItems.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalItems.Location = New System.Drawing.Point(15, 175)
        Me.lblTotalItems.Name = "lblTotalItems"
        Me.lblTotalItems.Size = New System.Drawing.Size(265, 38)
        Me.lblTotalItems.TabIndex = 181
        Me.lblTotalItems.Tag = "Total Scan Items: {0}"
        Me.lblTotalItems.Text = "Total Scan Items: 0"
        '
        'lblTagCount
        '
        Me.lblTagCount.BackColor = System.Drawing.SystemColors.Control
        Me.lblTagCount.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTagCount.Location = New System.Drawing.Point(16, 165)
        Me.lblTagCount.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblTagCount.Name = "lblTagCount"
        Me.lblTagCount.Size = New System.Drawing.Size(401, 48)
        Me.lblTagCount.TabIndex = 182
        Me.lblTagCount.Tag = "Tags Successfully Audited: {0}"
        Me.lblTagCount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblTagCount.Visible = False
        '
        'FrmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(965, 763)
        Me.Controls.Add(Me.lblTagCount)
        Me.Controls.Add(Me.lblTotalItems)
        Me.Controls.Add(Me.lblUnexpectedScans)
        Me.Controls.Add(Me.lblExpectedScans)
        Me.Controls.Add(Me.cbDestination)
        Me.Controls.Add(Me.lblDestination)
        Me.Controls.Add(Me.btnUnloadTag)
        Me.Controls.Add(Me.btnSubmit)
        Me.Controls.Add(Me.txtJobNbr)
        Me.Controls.Add(Me.lblJobNbr)
        Me.Controls.Add(Me.lblIOStatus)
        Me.Controls.Add(Me.picDorreLio)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.lblRFIDState)
        Me.Controls.Add(Me.lblReaderStatus)
        Me.Controls.Add(Me.lblCoreStatus)
        Me.Controls.Add(Me.gcTags)
        Me.Controls.Add(Me.btnMenu)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.lblStationName)
        Me.Icon = CType(resources.GetObject("Me.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Name = "FrmMain"
        Me.Text = "Shipping Portal"
        CType(Me.picDorreLio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvTags, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gcTags, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsTagDataBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsTagData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsMenu.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents tmrStackLightReset As System.Windows.Forms.Timer
    Friend WithEvents lblIOStatus As System.Windows.Forms.Label
    Friend WithEvents picDorreLio As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents lblRFIDState As System.Windows.Forms.Label
    Friend WithEvents lblReaderStatus As System.Windows.Forms.Label
    Friend WithEvents lblCoreStatus As System.Windows.Forms.Label
    Friend WithEvents tmrStatusFlasher As System.Windows.Forms.Timer
    Friend WithEvents tmrDisableReadDelay As System.Windows.Forms.Timer
    Friend WithEvents colWidth As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colHeight As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colType As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colComponent As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colAssembly As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents col_Id As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gvTags As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gcTags As DevExpress.XtraGrid.GridControl
    Friend WithEvents btnMenu As System.Windows.Forms.Button
    Friend WithEvents tmrReaderStartupExpire As System.Windows.Forms.Timer
    Friend WithEvents mnuExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSep1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuOptions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents lblStationName As System.Windows.Forms.Label
    Friend WithEvents btnSubmit As System.Windows.Forms.Button
    Friend WithEvents txtJobNbr As System.Windows.Forms.TextBox
    Friend WithEvents lblJobNbr As System.Windows.Forms.Label
    Friend WithEvents DsTagData As dsTagData
    Friend WithEvents DsTagDataBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents btnUnloadTag As System.Windows.Forms.Button
    Friend WithEvents colScannedSuccess As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colExpected As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents lblDestination As System.Windows.Forms.Label
    Friend WithEvents cbDestination As System.Windows.Forms.ComboBox
    Friend WithEvents colJobNbr As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents tmrCountResetCheck As System.Windows.Forms.Timer
    Friend WithEvents lblExpectedScans As System.Windows.Forms.Label
    Friend WithEvents lblUnexpectedScans As System.Windows.Forms.Label
    Friend WithEvents lblTotalItems As System.Windows.Forms.Label
    Friend WithEvents mnuTags As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSep2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents lblTagCount As System.Windows.Forms.Label

End Class
