<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFlossEditor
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFlossEditor))
        Me.cmbFlossList = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmbSortBy = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.cmbListStyle = New System.Windows.Forms.ComboBox
        Me.cmdDelFlossList = New System.Windows.Forms.Button
        Me.btnListProperties = New System.Windows.Forms.Button
        Me.btnEditMappings = New System.Windows.Forms.Button
        Me.btnNewFlossList = New System.Windows.Forms.Button
        Me.btnDelFloss = New System.Windows.Forms.Button
        Me.btnAddFloss = New System.Windows.Forms.Button
        Me.btnEditFloss = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.ucAvList = New PCStitch_10.ucAvailList
        Me.SuspendLayout()
        '
        'cmbFlossList
        '
        Me.cmbFlossList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFlossList.FormattingEnabled = True
        resources.ApplyResources(Me.cmbFlossList, "cmbFlossList")
        Me.cmbFlossList.Name = "cmbFlossList"
        Me.HelpProvider1.SetShowHelp(Me.cmbFlossList, CType(resources.GetObject("cmbFlossList.ShowHelp"), Boolean))
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        Me.HelpProvider1.SetShowHelp(Me.Label1, CType(resources.GetObject("Label1.ShowHelp"), Boolean))
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        Me.HelpProvider1.SetShowHelp(Me.Label2, CType(resources.GetObject("Label2.ShowHelp"), Boolean))
        '
        'cmbSortBy
        '
        Me.cmbSortBy.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSortBy.FormattingEnabled = True
        resources.ApplyResources(Me.cmbSortBy, "cmbSortBy")
        Me.cmbSortBy.Name = "cmbSortBy"
        Me.HelpProvider1.SetShowHelp(Me.cmbSortBy, CType(resources.GetObject("cmbSortBy.ShowHelp"), Boolean))
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        Me.HelpProvider1.SetShowHelp(Me.Label3, CType(resources.GetObject("Label3.ShowHelp"), Boolean))
        '
        'cmbListStyle
        '
        Me.cmbListStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbListStyle.FormattingEnabled = True
        resources.ApplyResources(Me.cmbListStyle, "cmbListStyle")
        Me.cmbListStyle.Name = "cmbListStyle"
        Me.HelpProvider1.SetShowHelp(Me.cmbListStyle, CType(resources.GetObject("cmbListStyle.ShowHelp"), Boolean))
        '
        'cmdDelFlossList
        '
        resources.ApplyResources(Me.cmdDelFlossList, "cmdDelFlossList")
        Me.cmdDelFlossList.Name = "cmdDelFlossList"
        Me.HelpProvider1.SetShowHelp(Me.cmdDelFlossList, CType(resources.GetObject("cmdDelFlossList.ShowHelp"), Boolean))
        Me.cmdDelFlossList.UseVisualStyleBackColor = True
        '
        'btnListProperties
        '
        resources.ApplyResources(Me.btnListProperties, "btnListProperties")
        Me.btnListProperties.Name = "btnListProperties"
        Me.HelpProvider1.SetShowHelp(Me.btnListProperties, CType(resources.GetObject("btnListProperties.ShowHelp"), Boolean))
        Me.btnListProperties.UseVisualStyleBackColor = True
        '
        'btnEditMappings
        '
        resources.ApplyResources(Me.btnEditMappings, "btnEditMappings")
        Me.btnEditMappings.Name = "btnEditMappings"
        Me.HelpProvider1.SetShowHelp(Me.btnEditMappings, CType(resources.GetObject("btnEditMappings.ShowHelp"), Boolean))
        Me.btnEditMappings.UseVisualStyleBackColor = True
        '
        'btnNewFlossList
        '
        resources.ApplyResources(Me.btnNewFlossList, "btnNewFlossList")
        Me.btnNewFlossList.Name = "btnNewFlossList"
        Me.HelpProvider1.SetShowHelp(Me.btnNewFlossList, CType(resources.GetObject("btnNewFlossList.ShowHelp"), Boolean))
        Me.btnNewFlossList.UseVisualStyleBackColor = True
        '
        'btnDelFloss
        '
        resources.ApplyResources(Me.btnDelFloss, "btnDelFloss")
        Me.btnDelFloss.Name = "btnDelFloss"
        Me.HelpProvider1.SetShowHelp(Me.btnDelFloss, CType(resources.GetObject("btnDelFloss.ShowHelp"), Boolean))
        Me.btnDelFloss.UseVisualStyleBackColor = True
        '
        'btnAddFloss
        '
        resources.ApplyResources(Me.btnAddFloss, "btnAddFloss")
        Me.btnAddFloss.Name = "btnAddFloss"
        Me.HelpProvider1.SetShowHelp(Me.btnAddFloss, CType(resources.GetObject("btnAddFloss.ShowHelp"), Boolean))
        Me.btnAddFloss.UseVisualStyleBackColor = True
        '
        'btnEditFloss
        '
        resources.ApplyResources(Me.btnEditFloss, "btnEditFloss")
        Me.btnEditFloss.Name = "btnEditFloss"
        Me.HelpProvider1.SetShowHelp(Me.btnEditFloss, CType(resources.GetObject("btnEditFloss.ShowHelp"), Boolean))
        Me.btnEditFloss.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.Name = "btnOK"
        Me.HelpProvider1.SetShowHelp(Me.btnOK, CType(resources.GetObject("btnOK.ShowHelp"), Boolean))
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'ucAvList
        '
        resources.ApplyResources(Me.ucAvList, "ucAvList")
        Me.ucAvList.AutoValidate = System.Windows.Forms.AutoValidate.Disable
        Me.ucAvList.ListStyle = 1
        Me.ucAvList.Name = "ucAvList"
        Me.HelpProvider1.SetShowHelp(Me.ucAvList, CType(resources.GetObject("ucAvList.ShowHelp"), Boolean))
        '
        'frmFlossEditor
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ucAvList)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnEditFloss)
        Me.Controls.Add(Me.btnAddFloss)
        Me.Controls.Add(Me.btnDelFloss)
        Me.Controls.Add(Me.btnNewFlossList)
        Me.Controls.Add(Me.btnEditMappings)
        Me.Controls.Add(Me.btnListProperties)
        Me.Controls.Add(Me.cmdDelFlossList)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cmbListStyle)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cmbSortBy)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmbFlossList)
        Me.HelpProvider1.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.MinimizeBox = False
        Me.Name = "frmFlossEditor"
        Me.HelpProvider1.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmbFlossList As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmbSortBy As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbListStyle As System.Windows.Forms.ComboBox
    Friend WithEvents cmdDelFlossList As System.Windows.Forms.Button
    Friend WithEvents btnListProperties As System.Windows.Forms.Button
    Friend WithEvents btnEditMappings As System.Windows.Forms.Button
    Friend WithEvents btnNewFlossList As System.Windows.Forms.Button
    Friend WithEvents btnDelFloss As System.Windows.Forms.Button
    Friend WithEvents btnAddFloss As System.Windows.Forms.Button
    Friend WithEvents btnEditFloss As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents ucAvList As PCStitch_10.ucAvailList
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
End Class
