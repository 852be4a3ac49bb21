Module PatternFiles

    ''' <summary>
    ''' File > Open Pattern: asks for a .pcsx file and opens it.
    ''' </summary>
    Public Sub OpenPattern()
        Using dlg As New OpenFileDialog
            dlg.Filter = "Pattern Files (*.pcsx)|*.pcsx|All Files (*.*)|*.*"
            If ShowPCSDialog(dlg) = DialogResult.OK Then OpenPatternFile(dlg.FileName)
        End Using
    End Sub

    ''' <summary>
    ''' Loads the file, makes it the active pattern and shows it in a pattern window.
    ''' </summary>
    Public Sub OpenPatternFile(ByVal fileName As String)
        Try
            Dim p As aPattern = aPattern.Load(fileName)
            gActivePattern = p
            Dim f As New frmPattern(p)
            f.MdiParent = gfrmMainForm
            f.Show()
        Catch ex As Exception
            PCStitchError(ex, fileName)
        End Try
    End Sub

    ''' <summary>
    ''' File > Export: the selection is handed over before the pattern (see frmExport.thePattern).
    ''' </summary>
    Public Sub ExportPattern()
        If gActivePattern Is Nothing Then Exit Sub
        Using f As New frmExport
            Dim uc As ucPattern = GetActivePatternControl()
            If uc IsNot Nothing Then f.theSelectorArea = uc.GetSelectorPosition()
            f.thePattern = gActivePattern
            ShowPCSDialog(f)
        End Using
    End Sub

End Module
