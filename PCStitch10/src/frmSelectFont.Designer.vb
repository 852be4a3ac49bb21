Imports System
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectFont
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
        Me.picPreview = New System.Windows.Forms.PictureBox()
        Me.cmbStitchedFont = New System.Windows.Forms.ComboBox()
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.btnSaveImages = New System.Windows.Forms.Button()
        CType(Me.picPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'picPreview
        '
        Me.picPreview.BackColor = System.Drawing.SystemColors.Window
        Me.picPreview.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picPreview.Location = New System.Drawing.Point(152, 103)
        Me.picPreview.Name = "picPreview"
        Me.picPreview.Size = New System.Drawing.Size(97, 35)
        Me.picPreview.TabIndex = 8
        Me.picPreview.TabStop = False
        '
        'cmbStitchedFont
        '
        Me.cmbStitchedFont.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbStitchedFont.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbStitchedFont.DropDownWidth = 100
        Me.cmbStitchedFont.FormattingEnabled = True
        Me.cmbStitchedFont.Location = New System.Drawing.Point(35, 85)
        Me.cmbStitchedFont.Name = "cmbStitchedFont"
        Me.cmbStitchedFont.Size = New System.Drawing.Size(111, 21)
        Me.cmbStitchedFont.TabIndex = 7
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(174, 178)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(75, 23)
        Me.cmdOk.TabIndex = 9
        Me.cmdOk.Text = "OK"
        Me.cmdOk.UseVisualStyleBackColor = True
        '
        'btnSaveImages
        '
        Me.btnSaveImages.Location = New System.Drawing.Point(12, 178)
        Me.btnSaveImages.Name = "btnSaveImages"
        Me.btnSaveImages.Size = New System.Drawing.Size(75, 23)
        Me.btnSaveImages.TabIndex = 10
        Me.btnSaveImages.Text = "Save Images"
        Me.btnSaveImages.UseVisualStyleBackColor = True
        '
        'frmSelectFont
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(322, 223)
        Me.Controls.Add(Me.btnSaveImages)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.picPreview)
        Me.Controls.Add(Me.cmbStitchedFont)
        Me.Name = "frmSelectFont"
        Me.Text = "Select Font"
        CType(Me.picPreview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents picPreview As System.Windows.Forms.PictureBox
    Friend WithEvents cmbStitchedFont As System.Windows.Forms.ComboBox
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents btnSaveImages As System.Windows.Forms.Button
End Class
