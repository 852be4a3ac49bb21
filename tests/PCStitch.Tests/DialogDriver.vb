''' <summary>
''' Answers modal dialogs from a test: a timer hands each form that opens, in order, to the next
''' answer, so no test waits on a dialog.
''' </summary>
Public Module DialogDriver
    Public Sub Answer(ByVal opener As Action, ByVal ParamArray answers As Action(Of Form)())
        Dim seen As New List(Of Form)(Application.OpenForms.Cast(Of Form)())
        Dim pending As New Queue(Of Action(Of Form))(answers)
        Dim t As New Timer With {.Interval = 150}
        AddHandler t.Tick, Sub()
                               If pending.Count = 0 Then Return
                               Dim f As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(x) x.Visible AndAlso Not seen.Contains(x))
                               If f Is Nothing Then Return
                               seen.Add(f)
                               ' Posted rather than run here, so the timer keeps ticking for a dialog the
                               ' answer itself opens.
                               Dim lAnswer As Action(Of Form) = pending.Dequeue()
                               f.BeginInvoke(New Action(Sub() lAnswer(f)))
                           End Sub
        t.Start()
        Try
            opener()
        Finally
            t.Dispose()
        End Try
        Assert.That(pending.Count, [Is].EqualTo(0), "a dialog the test expected never opened")
    End Sub

    ''' <summary>Clicks the button of the form whose caption, without its access key, is text.</summary>
    Public Sub Click(ByVal f As Control, ByVal text As String)
        Dim b As Button = FindButton(f, text)
        Assert.That(b, [Is].Not.Null, "no button " & text & " on " & f.Text)
        b.PerformClick()
    End Sub

    Private Function FindButton(ByVal c As Control, ByVal text As String) As Button
        For Each child As Control In c.Controls
            If TypeOf child Is Button AndAlso child.Text.Replace("&", "") = text Then Return CType(child, Button)
            Dim b As Button = FindButton(child, text)
            If b IsNot Nothing Then Return b
        Next
        Return Nothing
    End Function

    ''' <summary>Fills a file dialog's name field and presses its Save or Open button.</summary>
    Public Sub ChooseFile(ByVal f As Form, ByVal fileName As String)
        Dim name As ComboBox = FindAll(Of ComboBox)(f).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
        name.Text = fileName
        Dim b As Button = FindAll(Of Button)(f).First(Function(x) x.Text.Replace("&", "") = "Save" OrElse x.Text.Replace("&", "") = "Open")
        b.PerformClick()
    End Sub

    Public Function FindAll(Of T As Control)(ByVal c As Control) As List(Of T)
        Dim found As New List(Of T)
        For Each child As Control In c.Controls
            If TypeOf child Is T Then found.Add(CType(child, T))
            found.AddRange(FindAll(Of T)(child))
        Next
        Return found
    End Function
End Module
