Partial Class frmExport
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmExport))
        Me.cmbDPI = New System.Windows.Forms.ComboBox
        Me.lblDPI = New System.Windows.Forms.Label
        Me.btnSaveLegend = New System.Windows.Forms.Button
        Me.btnSaveImage = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.cbOverlapRight = New System.Windows.Forms.ComboBox
        Me.lblOverlapRight = New System.Windows.Forms.Label
        Me.cbOverlapTop = New System.Windows.Forms.ComboBox
        Me.lblOverlapTop = New System.Windows.Forms.Label
        Me.cbOverlapLeft = New System.Windows.Forms.ComboBox
        Me.lblOverlapLeft = New System.Windows.Forms.Label
        Me.cbOverlapBottom = New System.Windows.Forms.ComboBox
        Me.lblOverlapBottom = New System.Windows.Forms.Label
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.tpImage = New System.Windows.Forms.TabPage
        Me.txtBorderSize = New System.Windows.Forms.NumericUpDown
        Me.lblBorderSize2 = New System.Windows.Forms.Label
        Me.lblBorderSize = New System.Windows.Forms.Label
        Me.cbDisplayLineNumbers = New System.Windows.Forms.CheckBox
        Me.cmbBGColor = New System.Windows.Forms.ComboBox
        Me.lblBackground = New System.Windows.Forms.Label
        Me.lblSDA = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.cmbSDA = New System.Windows.Forms.ComboBox
        Me.cbDisplayGridLines = New System.Windows.Forms.CheckBox
        Me.cmbLDA = New System.Windows.Forms.ComboBox
        Me.tpOptions = New System.Windows.Forms.TabPage
        Me.lblArea2Y = New System.Windows.Forms.Label
        Me.lblArea2X = New System.Windows.Forms.Label
        Me.lblArea2 = New System.Windows.Forms.Label
        Me.lblArea1Y = New System.Windows.Forms.Label
        Me.lblArea1X = New System.Windows.Forms.Label
        Me.lblArea1 = New System.Windows.Forms.Label
        Me.cbEntireArea = New System.Windows.Forms.CheckBox
        Me.txtArea2Y = New PCStitch_10.NumericTextBox
        Me.txtArea2X = New PCStitch_10.NumericTextBox
        Me.txtArea1Y = New PCStitch_10.NumericTextBox
        Me.txtArea1X = New PCStitch_10.NumericTextBox
        Me.tpOverlay = New System.Windows.Forms.TabPage
        Me.cbUseOverlap = New System.Windows.Forms.CheckBox
        Me.cbAutoPreview = New System.Windows.Forms.CheckBox
        Me.btnPreview = New System.Windows.Forms.Button
        Me.picExport = New System.Windows.Forms.PictureBox
        Me.btnBGColor = New System.Windows.Forms.Button
        Me.TabControl1.SuspendLayout()
        Me.tpImage.SuspendLayout()
        CType(Me.txtBorderSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpOptions.SuspendLayout()
        Me.tpOverlay.SuspendLayout()
        CType(Me.picExport, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmbDPI
        '
        Me.cmbDPI.AccessibleDescription = Nothing
        Me.cmbDPI.AccessibleName = Nothing
        resources.ApplyResources(Me.cmbDPI, "cmbDPI")
        Me.cmbDPI.BackgroundImage = Nothing
        Me.cmbDPI.Font = Nothing
        Me.cmbDPI.FormattingEnabled = True
        Me.HelpProvider1.SetHelpKeyword(Me.cmbDPI, Nothing)
        Me.HelpProvider1.SetHelpNavigator(Me.cmbDPI, CType(resources.GetObject("cmbDPI.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.cmbDPI, Nothing)
        Me.cmbDPI.Name = "cmbDPI"
        Me.HelpProvider1.SetShowHelp(Me.cmbDPI, CType(resources.GetObject("cmbDPI.ShowHelp"), Boolean))
        '
        'lblDPI
        '
        Me.lblDPI.AccessibleDescription = Nothing
        Me.lblDPI.AccessibleName = Nothing
        resources.ApplyResources(Me.lblDPI, "lblDPI")
        Me.lblDPI.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblDPI.Font = Nothing
        Me.HelpProvider1.SetHelpKeyword(Me.lblDPI, Nothing)
        Me.HelpProvider1.SetHelpNavigator(Me.lblDPI, CType(resources.GetObject("lblDPI.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.lblDPI, Nothing)
        Me.lblDPI.Name = "lblDPI"
        Me.HelpProvider1.SetShowHelp(Me.lblDPI, CType(resources.GetObject("lblDPI.ShowHelp"), Boolean))
        '
        'btnSaveLegend
        '
        Me.btnSaveLegend.AccessibleDescription = Nothing
        Me.btnSaveLegend.AccessibleName = Nothing
        resources.ApplyResources(Me.btnSaveLegend, "btnSaveLegend")
        Me.btnSaveLegend.BackgroundImage = Nothing
        Me.btnSaveLegend.Font = Nothing
        Me.HelpProvider1.SetHelpKeyword(Me.btnSaveLegend, Nothing)
        Me.HelpProvider1.SetHelpNavigator(Me.btnSaveLegend, CType(resources.GetObject("btnSaveLegend.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnSaveLegend, Nothing)
        Me.btnSaveLegend.Name = "btnSaveLegend"
        Me.HelpProvider1.SetShowHelp(Me.btnSaveLegend, CType(resources.GetObject("btnSaveLegend.ShowHelp"), Boolean))
        '
        'btnSaveImage
        '
        Me.btnSaveImage.AccessibleDescription = Nothing
        Me.btnSaveImage.AccessibleName = Nothing
        resources.ApplyResources(Me.btnSaveImage, "btnSaveImage")
        Me.btnSaveImage.BackgroundImage = Nothing
        Me.btnSaveImage.Font = Nothing
        Me.HelpProvider1.SetHelpKeyword(Me.btnSaveImage, Nothing)
        Me.HelpProvider1.SetHelpNavigator(Me.btnSaveImage, CType(resources.GetObject("btnSaveImage.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnSaveImage, Nothing)
        Me.btnSaveImage.Name = "btnSaveImage"
        Me.HelpProvider1.SetShowHelp(Me.btnSaveImage, CType(resources.GetObject("btnSaveImage.ShowHelp"), Boolean))
        '
        'btnClose
        '
        Me.btnClose.AccessibleDescription = Nothing
        Me.btnClose.AccessibleName = Nothing
        resources.ApplyResources(Me.btnClose, "btnClose")
        Me.btnClose.BackgroundImage = Nothing
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnClose.Font = Nothing
        Me.HelpProvider1.SetHelpKeyword(Me.btnClose, Nothing)
        Me.HelpProvider1.SetHelpNavigator(Me.btnClose, CType(resources.GetObject("btnClose.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnClose, Nothing)
        Me.btnClose.Name = "btnClose"
        Me.HelpProvider1.SetShowHelp(Me.btnClose, CType(resources.GetObject("btnClose.ShowHelp"), Boolean))
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = Nothing
        '
        'cbOverlapRight
        '
        Me.cbOverlapRight.AccessibleDescription = Nothing
        Me.cbOverlapRight.AccessibleName = Nothing
        resources.ApplyResources(Me.cbOverlapRight, "cbOverlapRight")
        Me.cbOverlapRight.BackgroundImage = Nothing
        Me.cbOverlapRight.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbOverlapRight.Font = Nothing
        Me.cbOverlapRight.FormattingEnabled = True
        Me.HelpProvider1.SetHelpKeyword(Me.cbOverlapRight, Nothing)
        Me.HelpProvider1.SetHelpNavigator(Me.cbOverlapRight, CType(resources.GetObject("cbOverlapRight.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.cbOverlapRight, Nothing)
        Me.cbOverlapRight.Name = "cbOverlapRight"
        Me.HelpProvider1.SetShowHelp(Me.cbOverlapRight, CType(resources.GetObject("cbOverlapRight.ShowHelp"), Boolean))
        '
        'lblOverlapRight
        '
        Me.lblOverlapRight.AccessibleDescription = Nothing
        Me.lblOverlapRight.AccessibleName = Nothing
        resources.ApplyResources(Me.lblOverlapRight, "lblOverlapRight")
        Me.lblOverlapRight.BackColor = System.Drawing.SystemColors.Control
        Me.lblOverlapRight.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblOverlapRight.Font = Nothing
        Me.HelpProvider1.SetHelpKeyword(Me.lblOverlapRight, Nothing)
        Me.HelpProvider1.SetHelpNavigator(Me.lblOverlapRight, CType(resources.GetObject("lblOverlapRight.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.lblOverlapRight, Nothing)
        Me.lblOverlapRight.Name = "lblOverlapRight"
        Me.HelpProvider1.SetShowHelp(Me.lblOverlapRight, CType(resources.GetObject("lblOverlapRight.ShowHelp"), Boolean))
        '
        'cbOverlapTop
        '
        Me.cbOverlapTop.AccessibleDescription = Nothing
        Me.cbOverlapTop.AccessibleName = Nothing
        resources.ApplyResources(Me.cbOverlapTop, "cbOverlapTop")
        Me.cbOverlapTop.BackgroundImage = Nothing
        Me.cbOverlapTop.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbOverlapTop.Font = Nothing
        Me.cbOverlapTop.FormattingEnabled = True
        Me.HelpProvider1.SetHelpKeyword(Me.cbOverlapTop, Nothing)
        Me.HelpProvider1.SetHelpNavigator(Me.cbOverlapTop, CType(resources.GetObject("cbOverlapTop.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.cbOverlapTop, Nothing)
        Me.cbOverlapTop.Name = "cbOverlapTop"
        Me.HelpProvider1.SetShowHelp(Me.cbOverlapTop, CType(resources.GetObject("cbOverlapTop.ShowHelp"), Boolean))
        '
        'lblOverlapTop
        '
        Me.lblOverlapTop.AccessibleDescription = Nothing
        Me.lblOverlapTop.AccessibleName = Nothing
        resources.ApplyResources(Me.lblOverlapTop, "lblOverlapTop")
        Me.lblOverlapTop.BackColor = System.Drawing.SystemColors.Control
        Me.lblOverlapTop.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblOverlapTop.Font = Nothing
        Me.HelpProvider1.SetHelpKeyword(Me.lblOverlapTop, Nothing)
        Me.HelpProvider1.SetHelpNavigator(Me.lblOverlapTop, CType(resources.GetObject("lblOverlapTop.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.lblOverlapTop, Nothing)
        Me.lblOverlapTop.Name = "lblOverlapTop"
        Me.HelpProvider1.SetShowHelp(Me.lblOverlapTop, CType(resources.GetObject("lblOverlapTop.ShowHelp"), Boolean))
        '
        'cbOverlapLeft
        '
        Me.cbOverlapLeft.AccessibleDescription = Nothing
        Me.cbOverlapLeft.AccessibleName = Nothing
        resources.ApplyResources(Me.cbOverlapLeft, "cbOverlapLeft")
        Me.cbOverlapLeft.BackgroundImage = Nothing
        Me.cbOverlapLeft.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbOverlapLeft.Font = Nothing
        Me.cbOverlapLeft.FormattingEnabled = True
        Me.HelpProvider1.SetHelpKeyword(Me.cbOverlapLeft, Nothing)
        Me.HelpProvider1.SetHelpNavigator(Me.cbOverlapLeft, CType(resources.GetObject("cbOverlapLeft.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.cbOverlapLeft, Nothing)
        Me.cbOverlapLeft.Name = "cbOverlapLeft"
        Me.HelpProvider1.SetShowHelp(Me.cbOverlapLeft, CType(resources.GetObject("cbOverlapLeft.ShowHelp"), Boolean))
        '
        'lblOverlapLeft
        '
        Me.lblOverlapLeft.AccessibleDescription = Nothing
        Me.lblOverlapLeft.AccessibleName = Nothing
        resources.ApplyResources(Me.lblOverlapLeft, "lblOverlapLeft")
        Me.lblOverlapLeft.BackColor = System.Drawing.SystemColors.Control
        Me.lblOverlapLeft.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblOverlapLeft.Font = Nothing
        Me.HelpProvider1.SetHelpKeyword(Me.lblOverlapLeft, Nothing)
        Me.HelpProvider1.SetHelpNavigator(Me.lblOverlapLeft, CType(resources.GetObject("lblOverlapLeft.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.lblOverlapLeft, Nothing)
        Me.lblOverlapLeft.Name = "lblOverlapLeft"
        Me.HelpProvider1.SetShowHelp(Me.lblOverlapLeft, CType(resources.GetObject("lblOverlapLeft.ShowHelp"), Boolean))
        '
        'cbOverlapBottom
        '
        Me.cbOverlapBottom.AccessibleDescription = Nothing
        Me.cbOverlapBottom.AccessibleName = Nothing
        resources.ApplyResources(Me.cbOverlapBottom, "cbOverlapBottom")
        Me.cbOverlapBottom.BackgroundImage = Nothing
        Me.cbOverlapBottom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbOverlapBottom.Font = Nothing
        Me.cbOverlapBottom.FormattingEnabled = True
        Me.HelpProvider1.SetHelpKeyword(Me.cbOverlapBottom, Nothing)
        Me.HelpProvider1.SetHelpNavigator(Me.cbOverlapBottom, CType(resources.GetObject("cbOverlapBottom.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.cbOverlapBottom, Nothing)
        Me.cbOverlapBottom.Name = "cbOverlapBottom"
        Me.HelpProvider1.SetShowHelp(Me.cbOverlapBottom, CType(resources.GetObject("cbOverlapBottom.ShowHelp"), Boolean))
        '
        'lblOverlapBottom
        '
        Me.lblOverlapBottom.AccessibleDescription = Nothing
        Me.lblOverlapBottom.AccessibleName = Nothing
        resources.ApplyResources(Me.lblOverlapBottom, "lblOverlapBottom")
        Me.lblOverlapBottom.BackColor = System.Drawing.SystemColors.Control
        Me.lblOverlapBottom.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblOverlapBottom.Font = Nothing
        Me.HelpProvider1.SetHelpKeyword(Me.lblOverlapBottom, Nothing)
        Me.HelpProvider1.SetHelpNavigator(Me.lblOverlapBottom, CType(resources.GetObject("lblOverlapBottom.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.lblOverlapBottom, Nothing)
        Me.lblOverlapBottom.Name = "lblOverlapBottom"
        Me.HelpProvider1.SetShowHelp(Me.lblOverlapBottom, CType(resources.GetObject("lblOverlapBottom.ShowHelp"), Boolean))
        '
        'TabControl1
        '
        Me.TabControl1.AccessibleDescription = Nothing
        Me.TabControl1.AccessibleName = Nothing
        resources.ApplyResources(Me.TabControl1, "TabControl1")
        Me.TabControl1.BackgroundImage = Nothing
        Me.TabControl1.Controls.Add(Me.tpImage)
        Me.TabControl1.Controls.Add(Me.tpOptions)
        Me.TabControl1.Controls.Add(Me.tpOverlay)
        Me.TabControl1.Font = Nothing
        Me.HelpProvider1.SetHelpKeyword(Me.TabControl1, Nothing)
        Me.HelpProvider1.SetHelpNavigator(Me.TabControl1, CType(resources.GetObject("TabControl1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.TabControl1, Nothing)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.HelpProvider1.SetShowHelp(Me.TabControl1, CType(resources.GetObject("TabControl1.ShowHelp"), Boolean))
        '
        'tpImage
        '
        Me.tpImage.AccessibleDescription = Nothing
        Me.tpImage.AccessibleName = Nothing
        resources.ApplyResources(Me.tpImage, "tpImage")
        Me.tpImage.BackColor = System.Drawing.Color.Transparent
        Me.tpImage.BackgroundImage = Nothing
        Me.tpImage.Controls.Add(Me.txtBorderSize)
        Me.tpImage.Controls.Add(Me.lblBorderSize2)
        Me.tpImage.Controls.Add(Me.lblBorderSize)
        Me.tpImage.Controls.Add(Me.cbDisplayLineNumbers)
        Me.tpImage.Controls.Add(Me.cmbBGColor)
        Me.tpImage.Controls.Add(Me.lblBackground)
        Me.tpImage.Controls.Add(Me.btnBGColor)
        Me.tpImage.Controls.Add(Me.lblSDA)
        Me.tpImage.Controls.Add(Me.Label3)
        Me.tpImage.Controls.Add(Me.cmbSDA)
        Me.tpImage.Controls.Add(Me.cbDisplayGridLines)
        Me.tpImage.Controls.Add(Me.cmbLDA)
        Me.tpImage.Controls.Add(Me.cmbDPI)
        Me.tpImage.Controls.Add(Me.lblDPI)
        Me.tpImage.Font = Nothing
        Me.HelpProvider1.SetHelpKeyword(Me.tpImage, Nothing)
        Me.HelpProvider1.SetHelpNavigator(Me.tpImage, CType(resources.GetObject("tpImage.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.tpImage, Nothing)
        Me.tpImage.Name = "tpImage"
        Me.HelpProvider1.SetShowHelp(Me.tpImage, CType(resources.GetObject("tpImage.ShowHelp"), Boolean))
        Me.tpImage.UseVisualStyleBackColor = True
        '
        'txtBorderSize
        '
        Me.txtBorderSize.AccessibleDescription = Nothing
        Me.txtBorderSize.AccessibleName = Nothing
        resources.ApplyResources(Me.txtBorderSize, "txtBorderSize")
        Me.txtBorderSize.Font = Nothing
        Me.HelpProvider1.SetHelpKeyword(Me.txtBorderSize, Nothing)
        Me.HelpProvider1.SetHelpNavigator(Me.txtBorderSize, CType(resources.GetObject("txtBorderSize.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.txtBorderSize, Nothing)
        Me.txtBorderSize.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.txtBorderSize.Name = "txtBorderSize"
        Me.HelpProvider1.SetShowHelp(Me.txtBorderSize, CType(resources.GetObject("txtBorderSize.ShowHelp"), Boolean))
        Me.txtBorderSize.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'lblBorderSize2
        '
        Me.lblBorderSize2.AccessibleDescription = Nothing
        Me.lblBorderSize2.AccessibleName = Nothing
        resources.ApplyResources(Me.lblBorderSize2, "lblBorderSize2")
        Me.lblBorderSize2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblBorderSize2.Font = Nothing
        Me.HelpProvider1.SetHelpKeyword(Me.lblBorderSize2, Nothing)
        Me.HelpProvider1.SetHelpNavigator(Me.lblBorderSize2, CType(resources.GetObject("lblBorderSize2.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.lblBorderSize2, Nothing)
        Me.lblBorderSize2.Name = "lblBorderSize2"
        Me.HelpProvider1.SetShowHelp(Me.lblBorderSize2, CType(resources.GetObject("lblBorderSize2.ShowHelp"), Boolean))
        '
        'lblBorderSize
        '
        Me.lblBorderSize.AccessibleDescription = Nothing
        Me.lblBorderSize.AccessibleName = Nothing
        resources.ApplyResources(Me.lblBorderSize, "lblBorderSize")
        Me.lblBorderSize.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblBorderSize.Font = Nothing
        Me.HelpProvider1.SetHelpKeyword(Me.lblBorderSize, Nothing)
        Me.HelpProvider1.SetHelpNavigator(Me.lblBorderSize, CType(resources.GetObject("lblBorderSize.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.lblBorderSize, Nothing)
        Me.lblBorderSize.Name = "lblBorderSize"
        Me.HelpProvider1.SetShowHelp(Me.lblBorderSize, CType(resources.GetObject("lblBorderSize.ShowHelp"), Boolean))
        '
        'cbDisplayLineNumbers
        '
        Me.cbDisplayLineNumbers.AccessibleDescription = Nothing
        Me.cbDisplayLineNumbers.AccessibleName = Nothing
        resources.ApplyResources(Me.cbDisplayLineNumbers, "cbDisplayLineNumbers")
        Me.cbDisplayLineNumbers.BackColor = System.Drawing.SystemColors.Control
        Me.cbDisplayLineNumbers.BackgroundImage = Nothing
        Me.cbDisplayLineNumbers.Font = Nothing
        Me.HelpProvider1.SetHelpKeyword(Me.cbDisplayLineNumbers, Nothing)
        Me.HelpProvider1.SetHelpNavigator(Me.cbDisplayLineNumbers, CType(resources.GetObject("cbDisplayLineNumbers.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.cbDisplayLineNumbers, Nothing)
        Me.cbDisplayLineNumbers.Name = "cbDisplayLineNumbers"
        Me.HelpProvider1.SetShowHelp(Me.cbDisplayLineNumbers, CType(resources.GetObject("cbDisplayLineNumbers.ShowHelp"), Boolean))
        Me.cbDisplayLineNumbers.UseVisualStyleBackColor = False
        '
        'cmbBGColor
        '
        Me.cmbBGColor.AccessibleDescription = Nothing
        Me.cmbBGColor.AccessibleName = Nothing
        resources.ApplyResources(Me.cmbBGColor, "cmbBGColor")
        Me.cmbBGColor.BackgroundImage = Nothing
        Me.cmbBGColor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBGColor.Font = Nothing
        Me.HelpProvider1.SetHelpKeyword(Me.cmbBGColor, Nothing)
        Me.HelpProvider1.SetHelpNavigator(Me.cmbBGColor, CType(resources.GetObject("cmbBGColor.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.cmbBGColor, Nothing)
        Me.cmbBGColor.Name = "cmbBGColor"
        Me.HelpProvider1.SetShowHelp(Me.cmbBGColor, CType(resources.GetObject("cmbBGColor.ShowHelp"), Boolean))
        '
        'lblBackground
        '
        Me.lblBackground.AccessibleDescription = Nothing
        Me.lblBackground.AccessibleName = Nothing
        resources.ApplyResources(Me.lblBackground, "lblBackground")
        Me.lblBackground.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblBackground.Font = Nothing
        Me.HelpProvider1.SetHelpKeyword(Me.lblBackground, Nothing)
        Me.HelpProvider1.SetHelpNavigator(Me.lblBackground, CType(resources.GetObject("lblBackground.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.lblBackground, Nothing)
        Me.lblBackground.Name = "lblBackground"
        Me.HelpProvider1.SetShowHelp(Me.lblBackground, CType(resources.GetObject("lblBackground.ShowHelp"), Boolean))
        '
        'lblSDA
        '
        Me.lblSDA.AccessibleDescription = Nothing
        Me.lblSDA.AccessibleName = Nothing
        resources.ApplyResources(Me.lblSDA, "lblSDA")
        Me.lblSDA.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblSDA.Font = Nothing
        Me.HelpProvider1.SetHelpKeyword(Me.lblSDA, Nothing)
        Me.HelpProvider1.SetHelpNavigator(Me.lblSDA, CType(resources.GetObject("lblSDA.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.lblSDA, Nothing)
        Me.lblSDA.Name = "lblSDA"
        Me.HelpProvider1.SetShowHelp(Me.lblSDA, CType(resources.GetObject("lblSDA.ShowHelp"), Boolean))
        '
        'Label3
        '
        Me.Label3.AccessibleDescription = Nothing
        Me.Label3.AccessibleName = Nothing
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label3.Font = Nothing
        Me.HelpProvider1.SetHelpKeyword(Me.Label3, Nothing)
        Me.HelpProvider1.SetHelpNavigator(Me.Label3, CType(resources.GetObject("Label3.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label3, Nothing)
        Me.Label3.Name = "Label3"
        Me.HelpProvider1.SetShowHelp(Me.Label3, CType(resources.GetObject("Label3.ShowHelp"), Boolean))
        '
        'cmbSDA
        '
        Me.cmbSDA.AccessibleDescription = Nothing
        Me.cmbSDA.AccessibleName = Nothing
        resources.ApplyResources(Me.cmbSDA, "cmbSDA")
        Me.cmbSDA.BackgroundImage = Nothing
        Me.cmbSDA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSDA.Font = Nothing
        Me.HelpProvider1.SetHelpKeyword(Me.cmbSDA, Nothing)
        Me.HelpProvider1.SetHelpNavigator(Me.cmbSDA, CType(resources.GetObject("cmbSDA.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.cmbSDA, Nothing)
        Me.cmbSDA.Name = "cmbSDA"
        Me.HelpProvider1.SetShowHelp(Me.cmbSDA, CType(resources.GetObject("cmbSDA.ShowHelp"), Boolean))
        '
        'cbDisplayGridLines
        '
        Me.cbDisplayGridLines.AccessibleDescription = Nothing
        Me.cbDisplayGridLines.AccessibleName = Nothing
        resources.ApplyResources(Me.cbDisplayGridLines, "cbDisplayGridLines")
        Me.cbDisplayGridLines.BackColor = System.Drawing.SystemColors.Control
        Me.cbDisplayGridLines.BackgroundImage = Nothing
        Me.cbDisplayGridLines.Font = Nothing
        Me.HelpProvider1.SetHelpKeyword(Me.cbDisplayGridLines, Nothing)
        Me.HelpProvider1.SetHelpNavigator(Me.cbDisplayGridLines, CType(resources.GetObject("cbDisplayGridLines.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.cbDisplayGridLines, Nothing)
        Me.cbDisplayGridLines.Name = "cbDisplayGridLines"
        Me.HelpProvider1.SetShowHelp(Me.cbDisplayGridLines, CType(resources.GetObject("cbDisplayGridLines.ShowHelp"), Boolean))
        Me.cbDisplayGridLines.UseVisualStyleBackColor = False
        '
        'cmbLDA
        '
        Me.cmbLDA.AccessibleDescription = Nothing
        Me.cmbLDA.AccessibleName = Nothing
        resources.ApplyResources(Me.cmbLDA, "cmbLDA")
        Me.cmbLDA.BackgroundImage = Nothing
        Me.cmbLDA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLDA.Font = Nothing
        Me.HelpProvider1.SetHelpKeyword(Me.cmbLDA, Nothing)
        Me.HelpProvider1.SetHelpNavigator(Me.cmbLDA, CType(resources.GetObject("cmbLDA.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.cmbLDA, Nothing)
        Me.cmbLDA.Name = "cmbLDA"
        Me.HelpProvider1.SetShowHelp(Me.cmbLDA, CType(resources.GetObject("cmbLDA.ShowHelp"), Boolean))
        '
        'tpOptions
        '
        Me.tpOptions.AccessibleDescription = Nothing
        Me.tpOptions.AccessibleName = Nothing
        resources.ApplyResources(Me.tpOptions, "tpOptions")
        Me.tpOptions.BackColor = System.Drawing.Color.Transparent
        Me.tpOptions.BackgroundImage = Nothing
        Me.tpOptions.Controls.Add(Me.lblArea2Y)
        Me.tpOptions.Controls.Add(Me.lblArea2X)
        Me.tpOptions.Controls.Add(Me.lblArea2)
        Me.tpOptions.Controls.Add(Me.lblArea1Y)
        Me.tpOptions.Controls.Add(Me.lblArea1X)
        Me.tpOptions.Controls.Add(Me.lblArea1)
        Me.tpOptions.Controls.Add(Me.cbEntireArea)
        Me.tpOptions.Controls.Add(Me.txtArea2Y)
        Me.tpOptions.Controls.Add(Me.txtArea2X)
        Me.tpOptions.Controls.Add(Me.txtArea1Y)
        Me.tpOptions.Controls.Add(Me.txtArea1X)
        Me.tpOptions.Font = Nothing
        Me.HelpProvider1.SetHelpKeyword(Me.tpOptions, Nothing)
        Me.HelpProvider1.SetHelpNavigator(Me.tpOptions, CType(resources.GetObject("tpOptions.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.tpOptions, Nothing)
        Me.tpOptions.Name = "tpOptions"
        Me.HelpProvider1.SetShowHelp(Me.tpOptions, CType(resources.GetObject("tpOptions.ShowHelp"), Boolean))
        Me.tpOptions.UseVisualStyleBackColor = True
        '
        'lblArea2Y
        '
        Me.lblArea2Y.AccessibleDescription = Nothing
        Me.lblArea2Y.AccessibleName = Nothing
        resources.ApplyResources(Me.lblArea2Y, "lblArea2Y")
        Me.lblArea2Y.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblArea2Y.Font = Nothing
        Me.HelpProvider1.SetHelpKeyword(Me.lblArea2Y, Nothing)
        Me.HelpProvider1.SetHelpNavigator(Me.lblArea2Y, CType(resources.GetObject("lblArea2Y.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.lblArea2Y, Nothing)
        Me.lblArea2Y.Name = "lblArea2Y"
        Me.HelpProvider1.SetShowHelp(Me.lblArea2Y, CType(resources.GetObject("lblArea2Y.ShowHelp"), Boolean))
        '
        'lblArea2X
        '
        Me.lblArea2X.AccessibleDescription = Nothing
        Me.lblArea2X.AccessibleName = Nothing
        resources.ApplyResources(Me.lblArea2X, "lblArea2X")
        Me.lblArea2X.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblArea2X.Font = Nothing
        Me.HelpProvider1.SetHelpKeyword(Me.lblArea2X, Nothing)
        Me.HelpProvider1.SetHelpNavigator(Me.lblArea2X, CType(resources.GetObject("lblArea2X.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.lblArea2X, Nothing)
        Me.lblArea2X.Name = "lblArea2X"
        Me.HelpProvider1.SetShowHelp(Me.lblArea2X, CType(resources.GetObject("lblArea2X.ShowHelp"), Boolean))
        '
        'lblArea2
        '
        Me.lblArea2.AccessibleDescription = Nothing
        Me.lblArea2.AccessibleName = Nothing
        resources.ApplyResources(Me.lblArea2, "lblArea2")
        Me.lblArea2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.HelpProvider1.SetHelpKeyword(Me.lblArea2, Nothing)
        Me.HelpProvider1.SetHelpNavigator(Me.lblArea2, CType(resources.GetObject("lblArea2.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.lblArea2, Nothing)
        Me.lblArea2.Name = "lblArea2"
        Me.HelpProvider1.SetShowHelp(Me.lblArea2, CType(resources.GetObject("lblArea2.ShowHelp"), Boolean))
        '
        'lblArea1Y
        '
        Me.lblArea1Y.AccessibleDescription = Nothing
        Me.lblArea1Y.AccessibleName = Nothing
        resources.ApplyResources(Me.lblArea1Y, "lblArea1Y")
        Me.lblArea1Y.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblArea1Y.Font = Nothing
        Me.HelpProvider1.SetHelpKeyword(Me.lblArea1Y, Nothing)
        Me.HelpProvider1.SetHelpNavigator(Me.lblArea1Y, CType(resources.GetObject("lblArea1Y.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.lblArea1Y, Nothing)
        Me.lblArea1Y.Name = "lblArea1Y"
        Me.HelpProvider1.SetShowHelp(Me.lblArea1Y, CType(resources.GetObject("lblArea1Y.ShowHelp"), Boolean))
        '
        'lblArea1X
        '
        Me.lblArea1X.AccessibleDescription = Nothing
        Me.lblArea1X.AccessibleName = Nothing
        resources.ApplyResources(Me.lblArea1X, "lblArea1X")
        Me.lblArea1X.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblArea1X.Font = Nothing
        Me.HelpProvider1.SetHelpKeyword(Me.lblArea1X, Nothing)
        Me.HelpProvider1.SetHelpNavigator(Me.lblArea1X, CType(resources.GetObject("lblArea1X.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.lblArea1X, Nothing)
        Me.lblArea1X.Name = "lblArea1X"
        Me.HelpProvider1.SetShowHelp(Me.lblArea1X, CType(resources.GetObject("lblArea1X.ShowHelp"), Boolean))
        '
        'lblArea1
        '
        Me.lblArea1.AccessibleDescription = Nothing
        Me.lblArea1.AccessibleName = Nothing
        resources.ApplyResources(Me.lblArea1, "lblArea1")
        Me.lblArea1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.HelpProvider1.SetHelpKeyword(Me.lblArea1, Nothing)
        Me.HelpProvider1.SetHelpNavigator(Me.lblArea1, CType(resources.GetObject("lblArea1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.lblArea1, Nothing)
        Me.lblArea1.Name = "lblArea1"
        Me.HelpProvider1.SetShowHelp(Me.lblArea1, CType(resources.GetObject("lblArea1.ShowHelp"), Boolean))
        '
        'cbEntireArea
        '
        Me.cbEntireArea.AccessibleDescription = Nothing
        Me.cbEntireArea.AccessibleName = Nothing
        resources.ApplyResources(Me.cbEntireArea, "cbEntireArea")
        Me.cbEntireArea.BackgroundImage = Nothing
        Me.cbEntireArea.Checked = True
        Me.cbEntireArea.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbEntireArea.Font = Nothing
        Me.HelpProvider1.SetHelpKeyword(Me.cbEntireArea, Nothing)
        Me.HelpProvider1.SetHelpNavigator(Me.cbEntireArea, CType(resources.GetObject("cbEntireArea.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.cbEntireArea, Nothing)
        Me.cbEntireArea.Name = "cbEntireArea"
        Me.HelpProvider1.SetShowHelp(Me.cbEntireArea, CType(resources.GetObject("cbEntireArea.ShowHelp"), Boolean))
        '
        'txtArea2Y
        '
        Me.txtArea2Y.AccessibleDescription = Nothing
        Me.txtArea2Y.AccessibleName = Nothing
        resources.ApplyResources(Me.txtArea2Y, "txtArea2Y")
        Me.txtArea2Y.BackgroundImage = Nothing
        Me.txtArea2Y.Font = Nothing
        Me.HelpProvider1.SetHelpKeyword(Me.txtArea2Y, Nothing)
        Me.HelpProvider1.SetHelpNavigator(Me.txtArea2Y, CType(resources.GetObject("txtArea2Y.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.txtArea2Y, Nothing)
        Me.txtArea2Y.MaxDecimalPlaces = 0
        Me.txtArea2Y.MaxIntegerPlaces = 3
        Me.txtArea2Y.Name = "txtArea2Y"
        Me.HelpProvider1.SetShowHelp(Me.txtArea2Y, CType(resources.GetObject("txtArea2Y.ShowHelp"), Boolean))
        Me.txtArea2Y.Value = 0
        '
        'txtArea2X
        '
        Me.txtArea2X.AccessibleDescription = Nothing
        Me.txtArea2X.AccessibleName = Nothing
        resources.ApplyResources(Me.txtArea2X, "txtArea2X")
        Me.txtArea2X.BackgroundImage = Nothing
        Me.txtArea2X.Font = Nothing
        Me.HelpProvider1.SetHelpKeyword(Me.txtArea2X, Nothing)
        Me.HelpProvider1.SetHelpNavigator(Me.txtArea2X, CType(resources.GetObject("txtArea2X.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.txtArea2X, Nothing)
        Me.txtArea2X.MaxDecimalPlaces = 0
        Me.txtArea2X.MaxIntegerPlaces = 3
        Me.txtArea2X.Name = "txtArea2X"
        Me.HelpProvider1.SetShowHelp(Me.txtArea2X, CType(resources.GetObject("txtArea2X.ShowHelp"), Boolean))
        Me.txtArea2X.Value = 0
        '
        'txtArea1Y
        '
        Me.txtArea1Y.AccessibleDescription = Nothing
        Me.txtArea1Y.AccessibleName = Nothing
        resources.ApplyResources(Me.txtArea1Y, "txtArea1Y")
        Me.txtArea1Y.BackgroundImage = Nothing
        Me.txtArea1Y.Font = Nothing
        Me.HelpProvider1.SetHelpKeyword(Me.txtArea1Y, Nothing)
        Me.HelpProvider1.SetHelpNavigator(Me.txtArea1Y, CType(resources.GetObject("txtArea1Y.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.txtArea1Y, Nothing)
        Me.txtArea1Y.MaxDecimalPlaces = 0
        Me.txtArea1Y.MaxIntegerPlaces = 3
        Me.txtArea1Y.Name = "txtArea1Y"
        Me.HelpProvider1.SetShowHelp(Me.txtArea1Y, CType(resources.GetObject("txtArea1Y.ShowHelp"), Boolean))
        Me.txtArea1Y.Value = 0
        '
        'txtArea1X
        '
        Me.txtArea1X.AccessibleDescription = Nothing
        Me.txtArea1X.AccessibleName = Nothing
        resources.ApplyResources(Me.txtArea1X, "txtArea1X")
        Me.txtArea1X.BackgroundImage = Nothing
        Me.txtArea1X.Font = Nothing
        Me.HelpProvider1.SetHelpKeyword(Me.txtArea1X, Nothing)
        Me.HelpProvider1.SetHelpNavigator(Me.txtArea1X, CType(resources.GetObject("txtArea1X.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.txtArea1X, Nothing)
        Me.txtArea1X.MaxDecimalPlaces = 0
        Me.txtArea1X.MaxIntegerPlaces = 3
        Me.txtArea1X.Name = "txtArea1X"
        Me.HelpProvider1.SetShowHelp(Me.txtArea1X, CType(resources.GetObject("txtArea1X.ShowHelp"), Boolean))
        Me.txtArea1X.Value = 0
        '
        'tpOverlay
        '
        Me.tpOverlay.AccessibleDescription = Nothing
        Me.tpOverlay.AccessibleName = Nothing
        resources.ApplyResources(Me.tpOverlay, "tpOverlay")
        Me.tpOverlay.BackColor = System.Drawing.Color.Transparent
        Me.tpOverlay.BackgroundImage = Nothing
        Me.tpOverlay.Controls.Add(Me.cbUseOverlap)
        Me.tpOverlay.Controls.Add(Me.cbOverlapBottom)
        Me.tpOverlay.Controls.Add(Me.lblOverlapRight)
        Me.tpOverlay.Controls.Add(Me.lblOverlapBottom)
        Me.tpOverlay.Controls.Add(Me.cbOverlapRight)
        Me.tpOverlay.Controls.Add(Me.cbOverlapLeft)
        Me.tpOverlay.Controls.Add(Me.lblOverlapTop)
        Me.tpOverlay.Controls.Add(Me.lblOverlapLeft)
        Me.tpOverlay.Controls.Add(Me.cbOverlapTop)
        Me.tpOverlay.Font = Nothing
        Me.HelpProvider1.SetHelpKeyword(Me.tpOverlay, Nothing)
        Me.HelpProvider1.SetHelpNavigator(Me.tpOverlay, CType(resources.GetObject("tpOverlay.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.tpOverlay, Nothing)
        Me.tpOverlay.Name = "tpOverlay"
        Me.HelpProvider1.SetShowHelp(Me.tpOverlay, CType(resources.GetObject("tpOverlay.ShowHelp"), Boolean))
        Me.tpOverlay.UseVisualStyleBackColor = True
        '
        'cbUseOverlap
        '
        Me.cbUseOverlap.AccessibleDescription = Nothing
        Me.cbUseOverlap.AccessibleName = Nothing
        resources.ApplyResources(Me.cbUseOverlap, "cbUseOverlap")
        Me.cbUseOverlap.BackgroundImage = Nothing
        Me.cbUseOverlap.Font = Nothing
        Me.HelpProvider1.SetHelpKeyword(Me.cbUseOverlap, Nothing)
        Me.HelpProvider1.SetHelpNavigator(Me.cbUseOverlap, CType(resources.GetObject("cbUseOverlap.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.cbUseOverlap, Nothing)
        Me.cbUseOverlap.Name = "cbUseOverlap"
        Me.HelpProvider1.SetShowHelp(Me.cbUseOverlap, CType(resources.GetObject("cbUseOverlap.ShowHelp"), Boolean))
        '
        'cbAutoPreview
        '
        Me.cbAutoPreview.AccessibleDescription = Nothing
        Me.cbAutoPreview.AccessibleName = Nothing
        resources.ApplyResources(Me.cbAutoPreview, "cbAutoPreview")
        Me.cbAutoPreview.BackgroundImage = Nothing
        Me.cbAutoPreview.Font = Nothing
        Me.HelpProvider1.SetHelpKeyword(Me.cbAutoPreview, Nothing)
        Me.HelpProvider1.SetHelpNavigator(Me.cbAutoPreview, CType(resources.GetObject("cbAutoPreview.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.cbAutoPreview, Nothing)
        Me.cbAutoPreview.Name = "cbAutoPreview"
        Me.HelpProvider1.SetShowHelp(Me.cbAutoPreview, CType(resources.GetObject("cbAutoPreview.ShowHelp"), Boolean))
        Me.cbAutoPreview.UseVisualStyleBackColor = True
        '
        'btnPreview
        '
        Me.btnPreview.AccessibleDescription = Nothing
        Me.btnPreview.AccessibleName = Nothing
        resources.ApplyResources(Me.btnPreview, "btnPreview")
        Me.btnPreview.Font = Nothing
        Me.HelpProvider1.SetHelpKeyword(Me.btnPreview, Nothing)
        Me.HelpProvider1.SetHelpNavigator(Me.btnPreview, CType(resources.GetObject("btnPreview.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnPreview, Nothing)
        Me.btnPreview.Name = "btnPreview"
        Me.HelpProvider1.SetShowHelp(Me.btnPreview, CType(resources.GetObject("btnPreview.ShowHelp"), Boolean))
        '
        'picExport
        '
        Me.picExport.AccessibleDescription = Nothing
        Me.picExport.AccessibleName = Nothing
        resources.ApplyResources(Me.picExport, "picExport")
        Me.picExport.BackgroundImage = Nothing
        Me.picExport.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picExport.Font = Nothing
        Me.HelpProvider1.SetHelpKeyword(Me.picExport, Nothing)
        Me.HelpProvider1.SetHelpNavigator(Me.picExport, CType(resources.GetObject("picExport.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.picExport, Nothing)
        Me.picExport.ImageLocation = Nothing
        Me.picExport.Name = "picExport"
        Me.HelpProvider1.SetShowHelp(Me.picExport, CType(resources.GetObject("picExport.ShowHelp"), Boolean))
        Me.picExport.TabStop = False
        '
        'btnBGColor
        '
        Me.btnBGColor.AccessibleDescription = Nothing
        Me.btnBGColor.AccessibleName = Nothing
        resources.ApplyResources(Me.btnBGColor, "btnBGColor")
        Me.btnBGColor.Font = Nothing
        Me.HelpProvider1.SetHelpKeyword(Me.btnBGColor, Nothing)
        Me.HelpProvider1.SetHelpNavigator(Me.btnBGColor, CType(resources.GetObject("btnBGColor.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnBGColor, Nothing)
        Me.btnBGColor.Name = "btnBGColor"
        Me.HelpProvider1.SetShowHelp(Me.btnBGColor, CType(resources.GetObject("btnBGColor.ShowHelp"), Boolean))
        '
        'frmExport
        '
        Me.AccessibleDescription = Nothing
        Me.AccessibleName = Nothing
        resources.ApplyResources(Me, "$this")
        Me.BackgroundImage = Nothing
        Me.Controls.Add(Me.btnPreview)
        Me.Controls.Add(Me.cbAutoPreview)
        Me.Controls.Add(Me.picExport)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.btnSaveLegend)
        Me.Controls.Add(Me.btnSaveImage)
        Me.Controls.Add(Me.btnClose)
        Me.Font = Nothing
        Me.HelpProvider1.SetHelpKeyword(Me, Nothing)
        Me.HelpProvider1.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me, Nothing)
        Me.Icon = Nothing
        Me.MinimizeBox = False
        Me.Name = "frmExport"
        Me.HelpProvider1.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.ShowInTaskbar = False
        Me.TabControl1.ResumeLayout(False)
        Me.tpImage.ResumeLayout(False)
        Me.tpImage.PerformLayout()
        CType(Me.txtBorderSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpOptions.ResumeLayout(False)
        Me.tpOptions.PerformLayout()
        Me.tpOverlay.ResumeLayout(False)
        Me.tpOverlay.PerformLayout()
        CType(Me.picExport, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblDPI As System.Windows.Forms.Label
    Friend WithEvents cmbDPI As System.Windows.Forms.ComboBox
    Friend WithEvents btnSaveImage As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents cbOverlapRight As System.Windows.Forms.ComboBox
    Friend WithEvents lblOverlapRight As System.Windows.Forms.Label
    Friend WithEvents cbOverlapBottom As System.Windows.Forms.ComboBox
    Friend WithEvents lblOverlapBottom As System.Windows.Forms.Label
    Friend WithEvents cbOverlapLeft As System.Windows.Forms.ComboBox
    Friend WithEvents lblOverlapLeft As System.Windows.Forms.Label
    Friend WithEvents cbOverlapTop As System.Windows.Forms.ComboBox
    Friend WithEvents lblOverlapTop As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tpImage As System.Windows.Forms.TabPage
    Friend WithEvents tpOptions As System.Windows.Forms.TabPage
    Friend WithEvents tpOverlay As System.Windows.Forms.TabPage
    Friend WithEvents picExport As System.Windows.Forms.PictureBox
    Friend WithEvents btnSaveLegend As System.Windows.Forms.Button
    Friend WithEvents cbDisplayLineNumbers As System.Windows.Forms.CheckBox
    Friend WithEvents cmbBGColor As System.Windows.Forms.ComboBox
    Friend WithEvents lblBackground As System.Windows.Forms.Label
    Friend WithEvents btnBGColor As System.Windows.Forms.Button
    Friend WithEvents lblSDA As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbSDA As System.Windows.Forms.ComboBox
    Friend WithEvents cbDisplayGridLines As System.Windows.Forms.CheckBox
    Friend WithEvents cmbLDA As System.Windows.Forms.ComboBox
    Friend WithEvents cbAutoPreview As System.Windows.Forms.CheckBox
    Friend WithEvents btnPreview As System.Windows.Forms.Button
    Friend WithEvents lblArea1 As System.Windows.Forms.Label
    Friend WithEvents cbEntireArea As System.Windows.Forms.CheckBox
    Friend WithEvents txtArea1Y As PCStitch_10.NumericTextBox
    Friend WithEvents txtArea1X As PCStitch_10.NumericTextBox
    Friend WithEvents lblArea2Y As System.Windows.Forms.Label
    Friend WithEvents lblArea2X As System.Windows.Forms.Label
    Friend WithEvents lblArea2 As System.Windows.Forms.Label
    Friend WithEvents lblArea1Y As System.Windows.Forms.Label
    Friend WithEvents lblArea1X As System.Windows.Forms.Label
    Friend WithEvents txtArea2Y As PCStitch_10.NumericTextBox
    Friend WithEvents txtArea2X As PCStitch_10.NumericTextBox
    Friend WithEvents cbUseOverlap As System.Windows.Forms.CheckBox
    Friend WithEvents lblBorderSize2 As System.Windows.Forms.Label
    Friend WithEvents lblBorderSize As System.Windows.Forms.Label
    Friend WithEvents txtBorderSize As System.Windows.Forms.NumericUpDown
End Class
