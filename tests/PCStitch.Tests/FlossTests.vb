''' <summary>
''' The floss editor job through frmFlossEditor's own handlers, then the rules: the details
''' dialog's empty checks, sorting, LoadCombo, revert on No, deleting a list. The lists live in a
''' temporary folder named by the FlossListPath option.
''' </summary>
<NonParallelizable>
Public Class FlossTests
    ''' <summary>
    ''' Per-test temporary folder holding the AAA and ZZZ list files; SetUp makes a fresh one and
    ''' TearDown deletes it with everything in it.
    ''' </summary>
    Private lDir As String

    <SetUp> Public Sub SetUp()
        ' The main form and its globals are set up once per process and reused by later tests, so
        ' Initialize runs only while gfrmMainForm is still Nothing.
        If PCStitch_10.Main.gfrmMainForm Is Nothing Then PCStitch_10.Main.Initialize(New String() {})
        ' The Guid in N format adds 32 hex digits without hyphens, so each test starts in an empty
        ' folder of its own.
        lDir = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "pcs_floss_" & Guid.NewGuid.ToString("N"))
        System.IO.Directory.CreateDirectory(lDir)
        ' The AAA rows are stored out of ID order (2, 10, 1), so any order a test sees comes from
        ' sorting; a text sort would give 1,10,2, so the expected 1,2,10 shows IDs compare as
        ' numbers.
        System.IO.File.WriteAllLines(ListFile("AAA"), {"AAA|Acme|1|Acme Floss", "2|Blue|0|0|255", "10|Red|255|0|0", "1|Yellow|255|255|0"})
        ' A second list gives LoadCombo and Delete List a list to fall back on, and it comes after
        ' AAA.
        System.IO.File.WriteAllLines(ListFile("ZZZ"), {"ZZZ|Zeta|1|Zeta Floss", "5|Black|0|0|0"})
        PCStitch_10.PCStitchOptions.SetOption("FlossListPath", lDir)
        ' With AAA as the default type the editor opens on Acme Floss, which the first test
        ' checks.
        PCStitch_10.PCStitchOptions.SetOption(PCStitch_10.PCStitchDefines.PCSPanels.AvailList, "DefaultType", "AAA")
        PCStitch_10.PCStitchOptions.SetOption(PCStitch_10.PCStitchDefines.PCSPanels.AvailList, "SortType", 0)
        ' Rebuilt after the options change so it loads its lists from the temporary folder and not
        ' from whatever an earlier test left.
        PCStitch_10.Main.gFlossLists = New PCStitch_10.AvailableColors
    End Sub

    <TearDown> Public Sub TearDown()
        ' Puts back the settings changed in SetUp and rebuilds the lists before the folder goes,
        ' so later tests don't hold lists read from a deleted folder.
        PCStitch_10.PCStitchOptions.SetOption("FlossListPath", "")
        PCStitch_10.PCStitchOptions.SetOption(PCStitch_10.PCStitchDefines.PCSPanels.AvailList, "DefaultType", "DMC")
        PCStitch_10.Main.gFlossLists = New PCStitch_10.AvailableColors
        System.IO.Directory.Delete(lDir, True)
    End Sub

    Private Function ListFile(ByVal key As String) As String
        Return System.IO.Path.Combine(lDir, key & ".txt")
    End Function

    Private Shared Function Ctl(Of T As Control)(ByVal c As Control, ByVal name As String) As T
        ' Searches the whole control tree and takes the first match; Find returns an empty array
        ' when nothing matches, so a wrong name throws IndexOutOfRangeException, and a wrong type
        ' throws InvalidCastException.
        Return DirectCast(c.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>The text of a (Mono) message box.</summary>
    Private Shared Function MsgText(ByVal m As Form) As String
        ' Reads the private instance field msgbox_text by reflection; on a form without that field
        ' GetField returns Nothing and the call throws NullReferenceException.
        Return CStr(m.GetType().GetField("msgbox_text", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance).GetValue(m))
    End Function

    Private Shared Function Ids(ByVal l As PCStitch_10.ColorList) As String
        ' Joins the manufacturer IDs in the list's current order, for example "1,2,10", so an
        ' order can be checked as one string.
        Return String.Join(",", l.Flosses.Select(Function(x) x.ManufacturerID))
    End Function

    Private Shared Function Lists() As PCStitch_10.AvailableColors
        ' Read on every call because SetUp and TearDown replace the global object.
        Return PCStitch_10.Main.gFlossLists
    End Function

    <Test> Public Sub EditorAddsFlossAndSavesOnClose()
        Dim lAsked As String = "", lIds As String = ""
        Using f As New PCStitch_10.frmFlossEditor
            ' Answer runs the first action and hands each dialog that appears to the next handler
            ' in turn: the editor, then the details dialog opened by Add Floss..., then the save
            ' prompt raised on Close.
            DialogDriver.Answer(Sub() ShowPCSDialog(f),
                                Sub(ed As Form)
                                    Assert.That(Ctl(Of ComboBox)(ed, "cmbFlossList").Text, [Is].EqualTo("Acme Floss"))
                                    DialogDriver.Click(ed, "Add Floss...")
                                    ' Read while the editor is still open, so it shows the
                                    ' in-memory list after the add and before anything is written.
                                    lIds = Ids(Lists.GetColorList("AAA"))
                                    ed.Close()
                                End Sub,
                                Sub(d As Form)
                                    Ctl(Of TextBox)(d, "txtManufacturerID").Text = "7"
                                    Ctl(Of TextBox)(d, "txtDescription").Text = "Lime"
                                    Ctl(Of PictureBox)(d, "pictheColor").BackColor = Color.FromArgb(0, 255, 0)
                                    DialogDriver.Click(d, "OK")
                                End Sub,
                                Sub(m As Form)
                                    lAsked = MsgText(m)
                                    DialogDriver.Click(m, "Yes")
                                End Sub)
        End Using
        ' 7 lands between 2 and 10, so the list stays in numeric ID order after an add.
        Assert.That(lIds, [Is].EqualTo("1,2,7,10"), "added, in ID order")
        Assert.That(lAsked, Does.Contain("Acme Floss"))
        ' A fresh ColorList read from disk proves that Yes on the prompt wrote the file.
        Dim l As New PCStitch_10.ColorList
        l.LoadFromFile(ListFile("AAA"))
        Assert.That(l.Count, [Is].EqualTo(4))
        Dim lNew As PCStitch_10.Floss = l.Flosses.Single(Function(x) x.ManufacturerID = "7")
        Assert.That(lNew.Description, [Is].EqualTo("Lime"))
        Assert.That(lNew.Color.ToArgb, [Is].EqualTo(Color.FromArgb(0, 255, 0).ToArgb))
        ' The header fields come back unchanged: "AAA" & "Acme" & "Acme Floss".
        Assert.That(l.Key & l.Manufacturer & l.Description, [Is].EqualTo("AAAAcmeAcme Floss"))
    End Sub

    <Test> Public Sub DetailsDialogChecksEmptyFields()
        ' AddNew with a list attached opens the dialog for a new floss; both OK clicks fail the
        ' empty checks, so each raises one message box, answered by the two later handlers in
        ' order.
        Using d As New PCStitch_10.frmFlossDetails With {.AddNew = True, .theList = Lists.GetColorList("AAA")}
            Dim lTexts As New List(Of String), lOpen As New List(Of Boolean)
            DialogDriver.Answer(Sub() d.ShowDialog(),
                                Sub(x As Form)
                                    ' Only an ID is given, so the first message is about the
                                    ' missing description.
                                    Ctl(Of TextBox)(x, "txtManufacturerID").Text = "8"
                                    DialogDriver.Click(x, "OK")
                                    ' Visible is read right after each failed OK to show the
                                    ' dialog did not close.
                                    lOpen.Add(x.Visible)
                                    ' A single space counts as empty: with a description now
                                    ' filled, the second message is about the ID.
                                    Ctl(Of TextBox)(x, "txtManufacturerID").Text = " "
                                    Ctl(Of TextBox)(x, "txtDescription").Text = "Pink"
                                    DialogDriver.Click(x, "OK")
                                    lOpen.Add(x.Visible)
                                    DialogDriver.Click(x, "Cancel")
                                End Sub,
                                Sub(m As Form)
                                    lTexts.Add(MsgText(m))
                                    DialogDriver.Click(m, "OK")
                                End Sub,
                                Sub(m As Form)
                                    lTexts.Add(MsgText(m))
                                    DialogDriver.Click(m, "OK")
                                End Sub)
            Assert.That(lTexts(0), Does.Contain("description"))
            Assert.That(lTexts(1), Does.Contain("ID"))
            Assert.That(lOpen, [Is].EqualTo({True, True}), "the dialog stays open")
            ' Cancel leaves the dialog flagged as cancelled and the list at its three original
            ' flosses.
            Assert.That(d.Cancel, [Is].True)
            Assert.That(Lists.GetColorList("AAA").Count, [Is].EqualTo(3))
        End Using
    End Sub

    <Test> Public Sub SortsByIDDescriptionAndColour()
        ' The control is never shown; only its list and SortTheList are used.
        Dim uc As New PCStitch_10.ucAvailList With {.theColorList = Lists.GetColorList("AAA")}
        Dim lGot As New List(Of String)
        Using cmb As New ComboBox
            For i As Integer = 0 To 2
                ' SortTheList reads the chosen sort from the combo, so three items at indices 0 to
                ' 2 are all it needs.
                cmb.Items.Add(New PCStitch_10.PCStitchStructures.PCSComboItem(i, i.ToString))
            Next
            For i As Integer = 0 To 2
                cmb.SelectedIndex = i
                uc.SortTheList(cmb)
                lGot.Add(Ids(uc.theColorList))
            Next
        End Using
        ' Index 0 sorts by ID (1,2,10); index 1 by description, Blue(2), Red(10), Yellow(1),
        ' giving 2,10,1; index 2 by colour, which the test pins as 10,1,2.
        Assert.That(lGot, [Is].EqualTo({"1,2,10", "2,10,1", "10,1,2"}))
    End Sub

    <Test> Public Sub LoadComboKeepsListOrderAndSelects()
        Using cmb As New ComboBox
            ' Items come in the order of the lists in memory, each keyed by its list's key, and
            ' the item whose key matches the one passed, here ZZZ at index 1, is selected.
            Lists.LoadCombo(cmb, "ZZZ", PCStitch_10.PaletteEntry.PaletteEntryType.Unknown)
            Assert.That(cmb.Items.Cast(Of Object).Select(Function(o) o.ToString), [Is].EqualTo({"Acme Floss", "Zeta Floss"}))
            For i As Integer = 0 To 1
                Assert.That(CType(cmb.Items(i), PCStitch_10.PCStitchStructures.PCSComboItem).KeyString, [Is].EqualTo(Lists.GetColorList(i).Key))
            Next
            Assert.That(cmb.SelectedIndex, [Is].EqualTo(1))
            ' A key no list has leaves nothing selected rather than keeping the earlier selection.
            Lists.LoadCombo(cmb, "NONE", PCStitch_10.PaletteEntry.PaletteEntryType.Unknown)
            Assert.That(cmb.SelectedIndex, [Is].EqualTo(-1))
        End Using
    End Sub

    <Test> Public Sub RevertsOnNo()
        Dim lBefore() As String = System.IO.File.ReadAllLines(ListFile("AAA"))
        ' Shown modelessly so the test can drive the form directly between prompts.
        Dim f As New PCStitch_10.frmFlossEditor
        f.Show()
        Dim uc As PCStitch_10.ucAvailList = Ctl(Of PCStitch_10.ucAvailList)(f, "ucAvList")
        ' OnMouseDown is protected on Control, so clicks are made by reflection; (5, 5) lies in
        ' the first cell.
        Dim lDown As System.Reflection.MethodInfo = GetType(Control).GetMethod("OnMouseDown", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance)
        lDown.Invoke(uc, {New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)})
        Assert.That(uc.SelectedIndex, [Is].EqualTo(0))
        ' Delete Floss asks to confirm; Yes removes the selected floss, ID 1, leaving 2,10.
        DialogDriver.Answer(Sub() DialogDriver.Click(f, "Delete Floss"), Sub(m As Form) DialogDriver.Click(m, "Yes"))
        Assert.That(Ids(Lists.GetColorList("AAA")), [Is].EqualTo("2,10"))
        ' With cells 56 pixels wide, x = 61 falls in the second cell (61 \ 56 = 1), which holds ID
        ' 10.
        lDown.Invoke(uc, {New MouseEventArgs(MouseButtons.Left, 1, 61, 5, 0)}) ' the last cell, 56 pixels wide
        Assert.That(uc.SelectedIndex, [Is].EqualTo(1))
        DialogDriver.Answer(Sub() DialogDriver.Click(f, "Delete Floss"), Sub(m As Form) DialogDriver.Click(m, "Yes"))
        Assert.That(Ids(Lists.GetColorList("AAA")), [Is].EqualTo("2"))
        Assert.That({Ctl(Of Button)(f, "btnEditFloss").Enabled, Ctl(Of Button)(f, "btnDelFloss").Enabled}, [Is].EqualTo({False, False}), "no floss selected past the list's end")
        ' The changed list makes Close ask to save; No must reload the list from disk without
        ' writing it.
        DialogDriver.Answer(Sub() f.Close(), Sub(m As Form) DialogDriver.Click(m, "No"))
        Assert.That(Lists.GetColorList("AAA").Count, [Is].EqualTo(3), "reverted in memory")
        Assert.That(System.IO.File.ReadAllLines(ListFile("AAA")), [Is].EqualTo(lBefore), "file untouched")
    End Sub

    <Test> Public Sub DeletesList()
        Dim f As New PCStitch_10.frmFlossEditor
        f.Show()
        ' Delete List acts on the list shown, AAA at start; Yes deletes its file and drops it from
        ' the global lists, and the combo moves to the remaining list.
        DialogDriver.Answer(Sub() DialogDriver.Click(f, "Delete List"), Sub(m As Form) DialogDriver.Click(m, "Yes"))
        Assert.That(System.IO.File.Exists(ListFile("AAA")), [Is].False)
        Assert.That(Lists.GetColorList("AAA"), [Is].Null)
        Assert.That(Ctl(Of ComboBox)(f, "cmbFlossList").Text, [Is].EqualTo("Zeta Floss"))
        ' Deleting the last list empties the combo; closing must still work with no list to show.
        DialogDriver.Answer(Sub() DialogDriver.Click(f, "Delete List"), Sub(m As Form) DialogDriver.Click(m, "Yes"))
        Assert.That(Ctl(Of ComboBox)(f, "cmbFlossList").Items.Count, [Is].EqualTo(0))
        Assert.That(Sub() f.Close(), Throws.Nothing, "closing with every list deleted")
    End Sub
End Class
