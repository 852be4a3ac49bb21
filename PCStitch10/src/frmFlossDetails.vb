Public Class frmFlossDetails

    ''' <summary>
    ''' AddNew picks the OK path: True adds a new floss to theList, False edits theFloss in place;
    ''' the caller must set it, and theFloss when False, before Load runs.
    ''' </summary>
    Public AddNew As Boolean = False
    Public theList As ColorList
    Public theFloss As Floss
    ''' <summary>
    ''' Set only by the Cancel button; both buttons hide rather than close, so the caller can read
    ''' Cancel and the fields afterwards.
    ''' </summary>
    Public Cancel As Boolean = False

    Private Sub btnChangeColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChangeColor.Click
        ' Seeding the dialog with the swatch color means cancelling the dialog leaves the color
        ' unchanged.
        MrColorDialog1.Color = pictheColor.BackColor
        MrColorDialog1.FullOpen = True
        If (MrColorDialog1.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            Dim acolor As Color = MrColorDialog1.Color
            pictheColor.BackColor = acolor

            UpdateColorLabels()
        End If
    End Sub

    ' The dialog saves its custom colors when it is disposed, and it is not in components.
    Private Sub frmFlossDetails_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        MrColorDialog1.Dispose()
    End Sub

    Private Sub frmFlossDetails_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.HelpProvider1.HelpNamespace = PCSHelp.HELP_FILE
        Me.HelpProvider1.SetHelpKeyword(Me, "Adding_and_Changing_Flosses.htm")
        ' For a new floss the swatch keeps its designer color, and the labels below still get
        ' updated to match it.
        If AddNew = False Then
            pictheColor.BackColor = theFloss.Color
            txtManufacturerID.Text = theFloss.ManufacturerID
            txtDescription.Text = theFloss.Description
        End If
        UpdateColorLabels()
    End Sub

    'when the form's visibility changes, change its skin
    Private Sub frmFlossDetails_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
        If (Me.Visible) Then
            SkinChanged()
        End If
    End Sub

    'when the global skin changes, update this form
    Public Sub SkinChanged()
        PCSSkinFormVisibleChange(Me)
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' On failure ValidateFields has already shown a message and focused the blank field, so
        ' the form simply stays open.
        If (ValidateFields() = False) Then
            Exit Sub
        End If
        If AddNew Then
            ' The color is passed as separate R, G and B bytes, so the alpha of the swatch is not
            ' carried over.
            theList.AddFloss(txtManufacturerID.Text, txtDescription.Text, pictheColor.BackColor.R, pictheColor.BackColor.G, pictheColor.BackColor.B)
        Else
            theFloss.Description = txtDescription.Text
            theFloss.ManufacturerID = txtManufacturerID.Text
            theFloss.Color = pictheColor.BackColor
        End If
        Hide()
    End Sub

    Public Sub UpdateColorLabels()
        ' A swatch of 255,128,0 shows "R: 255", "G: 128", "B: 0".
        lblR.Text = "R: " & pictheColor.BackColor.R
        lblG.Text = "G: " & pictheColor.BackColor.G
        lblB.Text = "B: " & pictheColor.BackColor.B
    End Sub 'UpdateColorLabels

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Cancel = True
        Hide()
    End Sub

    Public Function ValidateFields() As Boolean
        'check for a description
        If (txtDescription.Text.Trim = "") Then
            PCSMessage(aPCSMessage.PCSMessageID.FLOSSEDIT_NOFLOSSDESC, "", "")
            txtDescription.Focus()
            Return False
        End If
        If (txtManufacturerID.Text.Trim = "") Then
            PCSMessage(aPCSMessage.PCSMessageID.FLOSSEDIT_NOFLOSSID, "", "")
            txtManufacturerID.Focus()
            Return False
        End If
        Return True
    End Function
End Class
