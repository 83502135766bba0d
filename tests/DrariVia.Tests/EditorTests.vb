Imports Run = DrariVia.Tests.EditorRun

''' <summary>The editor's jobs, run as the program runs them: the form with its arguments, driving the Excel stand-in.</summary>
Public Class EditorTests
    ''' <summary>
    ''' Every inserted token begins with this root, and each list item adds its own path after it.
    ''' </summary>
    Private Const Sheet As String = "iex:DRARIVIA/INSPECTION_SHEET/"

    ''' <summary>
    ''' Reads a combo box's items as strings, so a whole list can be compared or counted once the
    ''' editor has closed.
    ''' </summary>
    Private Shared Function Items(form As Form, list As String) As String()
        Return Run.Find(Of ComboBox)(form, list).Items.Cast(Of Object)().Select(Function(i) CStr(i)).ToArray()
    End Function

    <Fact>
    Public Sub Start_WithArguments_OpensTheTemplateAndFillsTheLists()
        Dim template = Run.MakeTemplate("start.xltx", "Title")
        ' The step copies the values out, and they are checked only after Play returns, when the
        ' editor thread has ended.
        Dim props As String() = Nothing, chars As String() = Nothing, counts As Integer() = Nothing
        ' Two plain arguments become project properties, with "$$$" shown as a space, "-custom"
        ' adds Coating to the characteristics, and "-template" names the file to open. Closing the
        ' form raises a confirmation, which the last step answers Yes.
        Dim r = Run.Play({"Heat$$$Lot", "Batch", "-custom", "Coating", "-template", template},
            Run.OnEditor(Sub(f)
                             Assert.Equal(template, Run.Find(Of TextBox)(f, "txtSpreadsheet").Text)
                             Assert.Equal("Title", Run.ActiveCell().Value)
                             ' The editor sits 75 pixels in from the right edge of the primary
                             ' screen's working area. For example, a 1920-wide area and a 400-wide
                             ' form give Left = 1920 - 400 - 75 = 1445.
                             Assert.Equal(Screen.PrimaryScreen.WorkingArea.Width - f.Width - 75, f.Left)
                             props = Items(f, "cbo_ProjectProperties")
                             chars = Items(f, "cbo_AttributeTag")
                             counts = {"cbo_VariableTag", "cbo_BillOfMaterial", "cbo_Specifications", "cbo_Measurements"}.Select(Function(l) Items(f, l).Length).ToArray()
                             f.Close()
                         End Sub),
            Run.Answer("Yes"))
        ' Part Number-Revision is always listed, after the properties taken from the arguments.
        Assert.Equal({"Heat Lot", "Batch", "Part Number-Revision"}, props)
        ' The 39 characteristics are the 38 listed without any custom name, plus Coating.
        Assert.Equal(39, chars.Length)
        Assert.Contains("Coating", chars)
        ' These are the counts of the variable, bill of material, specification and measurement
        ' lists, in that order.
        Assert.Equal({6, 5, 7, 3}, counts)
        Assert.Empty(r.Messages.Skip(1))
    End Sub

    <Fact>
    Public Sub Start_ReadOnlyTemplate_Warns()
        Dim template = Run.MakeTemplate("readonly.xltx", "Title")
        ' A read-only template makes the editor warn as it starts, before it is idle, so the OK
        ' answer must come before the OnEditor step.
        File.SetAttributes(template, FileAttributes.ReadOnly)
        Dim r = Run.Play({"-template", template}, Run.Answer("OK"), Run.OnEditor(Sub(f) f.Close()), Run.Answer("Yes"))
        Assert.Equal("The template is read-only. Changes cannot be saved to it.", r.Messages(0))
        File.SetAttributes(template, FileAttributes.Normal)
    End Sub

    <Fact>
    Public Sub Start_WithoutTemplate_TheDialogPicksItAndCancelEndsTheProgram()
        Dim template = Run.MakeTemplate("picked.xltx", "Picked")
        Dim shown As String = Nothing
        ' A template path that does not exist makes the editor show the open dialog at start, and
        ' the file picked there is the one shown in txtSpreadsheet.
        Run.Play({"-template", template & ".missing"}, Run.PickFile(template),
                 Run.OnEditor(Sub(f)
                                  shown = Run.Find(Of TextBox)(f, "txtSpreadsheet").Text
                                  f.Close()
                              End Sub),
                 Run.Answer("Yes"))
        Assert.Equal(template, shown)

        ' With no arguments the dialog appears as well. Cancelling it ends the program without a
        ' close confirmation and leaves no Excel window open.
        Dim r = Run.Play({}, Run.PickFile(Nothing))
        Assert.True(r.EditorClosed)
        Assert.False(r.ExcelLeftOpen)
    End Sub

    <Fact>
    Public Sub Insert_PutsTheSelectedTokenOfEachListIntoTheActiveCell()
        Dim template = Run.MakeTemplate("insert.xltx", "")
        Dim cells As New List(Of String)
        ' Each entry is a list name and an item. Each one is picked, inserted into the same active
        ' cell, and the cell is read back before the next insert overwrites it.
        Dim picks = {({"cbo_VariableTag", "Creation Date"}), ({"cbo_ProjectProperties", "Heat Lot"}), ({"cbo_BillOfMaterial", "Part Number"}),
                     ({"cbo_Specifications", "Code"}), ({"cbo_AttributeTag", "Coating"}), ({"cbo_Measurements", "Nominal Value"})}
        Run.Play({"Heat$$$Lot", "-custom", "Coating", "-template", template},
            Run.OnEditor(Sub(f)
                             For Each p In picks
                                 Run.Pick(f, p(0), p(1))
                                 Run.Click(f, "cmd_Insert")
                                 cells.Add(CStr(Run.ActiveCell().Value))
                             Next
                             f.Close()
                         End Sub),
            Run.Answer("Yes"))
        ' Each token is Sheet plus its list's path. Properties and custom characteristics are
        ' selected by name, and the other items point to an attribute.
        Assert.Equal({Sheet & "@DateCreated",
                      Sheet & "PROJECTPROPERTIES/PROJECTPROPERTY[Name='Heat Lot']",
                      Sheet & "BILLOFMATERIAL/BOMITEM/@PartNumber",
                      Sheet & "SPECIFICATIONS/SPECIFICATION/@Code",
                      Sheet & "ATTRIBUTES/ATTRIBUTE/CustomProperties/CustomProperty[@Name='Coating']",
                      Sheet & "ATTRIBUTES/ATTRIBUTE/Measurements/Measurement/@Value"}, cells)
    End Sub

    <Fact>
    Public Sub Change_OpensAnotherTemplateAndClosesThePreviousUnsaved()
        Dim first = Run.MakeTemplate("first.xltx", "First")
        Dim second = Run.MakeTemplate("second.xltx", "Second")
        Dim shown As String = Nothing, cell As Object = Nothing
        ' The insert goes into the first template. Change is then followed directly by the file
        ' dialog, with no message box answered between them.
        Run.Play({"-template", first},
            Run.OnEditor(Sub(f)
                             Run.Pick(f, "cbo_VariableTag", "Name")
                             Run.Click(f, "cmd_Insert")
                             Run.Click(f, "btnChange")
                         End Sub),
            Run.PickFile(second),
            Run.OnEditor(Sub(f)
                             shown = Run.Find(Of TextBox)(f, "txtSpreadsheet").Text
                             cell = Run.ActiveCell().Value
                             f.Close()
                         End Sub),
            Run.Answer("Yes"))
        Assert.Equal(second, shown)
        Assert.Equal("Second", cell)
        ' The first file on disk still holds its own A1 text, so the insert was not saved when
        ' Change closed it.
        Assert.Equal("First", Run.CellA1(first))
    End Sub

    <Fact>
    Public Sub Change_ThenFinishedKeepingExcelOpen_GivesBackTheUserAlertSetting()
        Dim first = Run.MakeTemplate("alerts1.xltx", "First")
        Dim second = Run.MakeTemplate("alerts2.xltx", "Second")
        ' The save target is deleted beforehand, so each run saves to a fresh file.
        Dim saved = Path.Combine(Path.GetDirectoryName(first), "alertssaved.xltx")
        File.Delete(saved)
        Dim excel As Object = Nothing
        Dim r = Run.Play({"-template", first},
            Run.OnEditor(Sub(f) Run.Click(f, "btnChange")),
            Run.PickFile(second),
            Run.OnEditor(Sub(f)
                             ' The editor's private XL object is read by reflection after Change,
                             ' so it is the instance holding the second template. Its
                             ' DisplayAlerts is read late-bound below.
                             excel = f.GetType().GetField("XL", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(f)
                             ' With ckCloseTemplate unticked, Finished leaves the Excel window
                             ' open after saving, as asserted below.
                             Run.Find(Of CheckBox)(f, "ckCloseTemplate").Checked = False
                             Run.Click(f, "cmd_Finished")
                         End Sub),
            Run.PickFile(saved))
        Assert.True(r.ExcelLeftOpen)
        ' After Change and Finished, the alerts setting is back to True.
        Assert.True(CBool(excel.DisplayAlerts))
    End Sub

    <Fact>
    Public Sub Finished_SavesTheTemplateAndQuitsExcel_CancellingTheDialogKeepsTheForm()
        Dim template = Run.MakeTemplate("finish.xltx", "")
        Dim saved = Path.Combine(Path.GetDirectoryName(template), "finished.xltx")
        File.Delete(saved)
        Dim stillOpen As Boolean
        ' The first Finished is cancelled at the save dialog, which must keep both the form and
        ' the Excel window. The second Finished saves to finished.xltx and quits.
        Dim r = Run.Play({"-template", template},
            Run.OnEditor(Sub(f)
                             Run.Pick(f, "cbo_VariableTag", "Name")
                             Run.Click(f, "cmd_Insert")
                             Run.Click(f, "cmd_Finished")
                         End Sub),
            Run.PickFile(Nothing),
            Run.OnEditor(Sub(f)
                             stillOpen = Not f.IsDisposed AndAlso Run.ExcelWindow() IsNot Nothing
                             Run.Click(f, "cmd_Finished")
                         End Sub),
            Run.PickFile(saved))
        Assert.True(stillOpen)
        Assert.True(r.EditorClosed)
        Assert.False(r.ExcelLeftOpen)
        ' The variable list's Name item inserts the first document item's name token, which is
        ' found in A1 of the saved copy.
        Assert.Equal(Sheet & "DOCUMENT/DOCUMENT/Item[1]/@Name", Run.CellA1(saved))
        ' Saving under a new name leaves the opened template's A1 as it was, empty.
        Assert.Equal("", Run.CellA1(template))
    End Sub

    <Fact>
    Public Sub Finished_NameWithoutExtension_SavesABinaryTemplate()
        Dim template = Run.MakeTemplate("binary.xlt", "Title")
        ' The name is given without an extension. The saved file appears with .xlt, matching the
        ' binary template that was opened, and is read back with the binary reader.
        Dim saved = Path.Combine(Path.GetDirectoryName(template), "binarysaved")
        File.Delete(saved & ".xlt")
        Dim opened As Object = Nothing
        Run.Play({"-template", template},
            Run.OnEditor(Sub(f)
                             opened = Run.ActiveCell().Value
                             Run.Pick(f, "cbo_VariableTag", "Name")
                             Run.Click(f, "cmd_Insert")
                             Run.Click(f, "cmd_Finished")
                         End Sub),
            Run.PickFile(saved))
        Assert.Equal("Title", opened)
        Assert.Equal(Sheet & "DOCUMENT/DOCUMENT/Item[1]/@Name", Run.CellA1(saved & ".xlt"))
    End Sub

    <Fact>
    Public Sub Cancel_AsksFirst_YesQuitsExcel_NoKeepsTheForm()
        Dim template = Run.MakeTemplate("cancel.xltx", "")
        Dim keptAfterNo, keptAfterCancel As Boolean
        ' Cancel asks first, and No keeps the form. Closing the form then asks again, and Cancel
        ' there keeps both the form and Excel. The last close, answered Yes, quits Excel.
        Dim r = Run.Play({"-template", template},
            Run.OnEditor(Sub(f) Run.Click(f, "btnCancel")),
            Run.Answer("No"),
            Run.OnEditor(Sub(f)
                             keptAfterNo = f.Visible
                             f.Close()
                         End Sub),
            Run.Answer("Cancel"),
            Run.OnEditor(Sub(f)
                             keptAfterCancel = f.Visible AndAlso Run.ExcelWindow() IsNot Nothing
                             f.Close()
                         End Sub),
            Run.Answer("Yes"))
        Assert.True(keptAfterNo)
        Assert.True(keptAfterCancel)
        ' Messages(0) holds the text of the first box, the one raised by btnCancel.
        Assert.Equal("OK to close? The template changes will not be saved.", r.Messages(0))
        Assert.True(r.EditorClosed)
        Assert.False(r.ExcelLeftOpen)
    End Sub
End Class
