Imports Run = DrariVia.Tests.EditorRun

''' <summary>The rules the jobs rest on: how the arguments are split, and the tokens of a horizontal template.</summary>
Public Class RulesTests
    ''' <summary>
    ''' This prefix is shared by the characteristic and measurement tokens of the horizontal test.
    ''' </summary>
    Private Const Attribute As String = "iex:DRARIVIA/INSPECTION_SHEET/ATTRIBUTES/ATTRIBUTE/"

    ''' <summary>
    ''' Starts the editor with these arguments, returns the project property list and the
    ''' characteristic list in that order, and closes the form, confirming Yes.
    ''' </summary>
    Private Shared Function ListsOf(args As String()) As String()()
        Dim lists As String()() = Nothing
        Run.Play(args,
            Run.OnEditor(Sub(f)
                             lists = {"cbo_ProjectProperties", "cbo_AttributeTag"}.Select(Function(l) Run.Find(Of ComboBox)(f, l).Items.Cast(Of Object)().Select(Function(i) CStr(i)).ToArray()).ToArray()
                             f.Close()
                         End Sub),
            Run.Answer("Yes"))
        Return lists
    End Function

    <Fact>
    Public Sub Arguments_TemplatePathIsNoPropertyAndCustomLastAddsNoCharacteristic()
        Dim template = Run.MakeTemplate("args.xltx", "")
        ' "-template" takes the next argument as its path, so only Lot and Heat Code become
        ' properties. "-custom" with nothing after it adds nothing, leaving 38 characteristics.
        Dim lists = ListsOf({"Lot", "-template", template, "Heat$$$Code", "-custom"})
        Assert.Equal({"Lot", "Heat Code", "Part Number-Revision"}, lists(0))
        Assert.Equal(38, lists(1).Length)

        ' Each argument after "-custom" becomes a characteristic, with "$$$" turned into a space,
        ' giving 38 + 2 = 40. Only the fixed Part Number-Revision property remains.
        lists = ListsOf({"-template", template, "-custom", "Coating", "Paint$$$Colour"})
        Assert.Equal({"Part Number-Revision"}, lists(0))
        Assert.Equal(40, lists(1).Length)
        Assert.Contains("Paint Colour", lists(1))
    End Sub

    <Fact>
    Public Sub Horizontal_SuffixesCharacteristicAndMeasurementTokensAndDisablesBomAndSpecifications()
        Dim template = Run.MakeTemplate("horizontal.xltx", "")
        Dim cells As New List(Of String)
        Dim enabled As Boolean() = Nothing
        Dim cleared As Integer = 0
        Run.Play({"-custom", "Coating", "-template", template},
            Run.OnEditor(Sub(f)
                             ' Choosing the horizontal template disables the bill of material and
                             ' specification lists, whose state is read right after.
                             Run.Find(Of RadioButton)(f, "rdBtnHorizontalBasedTemplate").Checked = True
                             enabled = {Run.Find(Of ComboBox)(f, "cbo_BillOfMaterial").Enabled, Run.Find(Of ComboBox)(f, "cbo_Specifications").Enabled}
                             For Each p In {({"cbo_AttributeTag", "Balloon Number"}), ({"cbo_AttributeTag", "Coating"}),
                                            ({"cbo_Measurements", "Nominal Value"}), ({"cbo_VariableTag", "Name"})}
                                 Run.Pick(f, p(0), p(1))
                                 Run.Click(f, "cmd_Insert")
                                 cells.Add(CStr(Run.ActiveCell().Value))
                             Next
                             cleared = Run.Find(Of ComboBox)(f, "cbo_AttributeTag").SelectedIndex
                             f.Close()
                         End Sub),
            Run.Answer("Yes"))
        Assert.Equal({False, False}, enabled)
        ' Characteristic tokens get _HZ at the end, while measurement tokens put it on the element
        ' before /@Value. The variable Name token is unchanged.
        Assert.Equal({Attribute & "@BalloonID_HZ",
                      Attribute & "CustomProperties/CustomProperty[@Name='Coating']_HZ",
                      Attribute & "Measurements/Measurement_HZ/@Value",
                      "iex:DRARIVIA/INSPECTION_SHEET/DOCUMENT/DOCUMENT/Item[1]/@Name"}, cells)
        ' After these inserts the characteristic list has no selection, so SelectedIndex is -1.
        Assert.Equal(-1, cleared)
    End Sub
End Class
