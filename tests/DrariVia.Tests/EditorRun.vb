Imports System.Threading
Imports ClosedXML.Excel
Imports NPOI.HSSF.UserModel

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the editor as MainModule.Main does (Application.Run on an STA thread) and plays the user's steps on a timer.
''' Each step is tried on every tick until it finds what it acts on: a message box, a file dialog or the idle editor.
''' </summary>
Friend Class EditorRun
    Public ReadOnly Messages As New List(Of String)
    Public Form As frm_xPathEditor
    ''' <summary>Whether the Excel stand-in's window was still open when the editor closed.</summary>
    Public ExcelLeftOpen As Boolean
    Public EditorClosed As Boolean
    Private failure As Exception
    Private ReadOnly steps As New Queue(Of Func(Of Action))

    Public Shared Function Play(args As String(), ParamArray steps As Func(Of EditorRun, Action)()) As EditorRun
        Dim run As New EditorRun()
        For Each s In steps
            Dim stepOf = s
            run.steps.Enqueue(Function() stepOf(run))
        Next
        Dim t As New Thread(Sub() run.RunEditor(args))
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        If Not t.Join(60000) Then
            t.Abort()
            Throw New TimeoutException("The editor did not end")
        End If
        If run.failure IsNot Nothing Then Throw New Exception("The run failed: " & run.failure.Message, run.failure)
        Return run
    End Function

    Private Sub RunEditor(args As String())
        Dim clock = Diagnostics.Stopwatch.StartNew()
        Dim timer As New System.Windows.Forms.Timer() With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   If steps.Count = 0 Then Return
                                   If clock.Elapsed.TotalSeconds > 30 Then
                                       Abort(New TimeoutException(steps.Count & " steps not done"))
                                       Return
                                   End If
                                   ' One step a tick, run from the message loop: the tick must not block in a modal
                                   ' dialog, or no later tick comes.
                                   Dim act = steps.Peek()()
                                   If act Is Nothing Then Return
                                   steps.Dequeue()
                                   Form.BeginInvoke(New MethodInvoker(Sub()
                                                                          Try
                                                                              act()
                                                                          Catch ex As Exception
                                                                              Abort(ex)
                                                                          End Try
                                                                      End Sub))
                               End Sub
        timer.Start()
        Form = New frm_xPathEditor(args)
        AddHandler Form.FormClosed, Sub()
                                        EditorClosed = True
                                        ExcelLeftOpen = ExcelWindow() IsNot Nothing
                                    End Sub
        Application.Run(Form)
        timer.Stop()
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            f.Dispose()
        Next
        If failure Is Nothing AndAlso steps.Count > 0 Then failure = New Exception(steps.Count & " steps left when the editor closed")
    End Sub

    Private Sub Abort(ex As Exception)
        If failure Is Nothing Then failure = ex
        steps.Clear()
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            f.DialogResult = DialogResult.Ignore
            f.Close()
        Next
    End Sub

    Private Shared Function OpenDialog(typeName As String) As Form
        Return Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = typeName AndAlso f.Visible)
    End Function

    Private Shared Function ButtonOf(dialog As Form, text As String) As Button
        Return dialog.Controls.OfType(Of Button)().First(Function(b) b.Text = text)
    End Function

    ''' <summary>Answers the open message box with the button of that text, keeping its message.</summary>
    Public Shared Function Answer(button As String) As Func(Of EditorRun, Action)
        Return Function(run)
                   Dim box = OpenDialog("MessageBoxForm")
                   If box Is Nothing Then Return Nothing
                   Return Sub()
                              run.Messages.Add(MessageText(box))
                              ButtonOf(box, button).PerformClick()
                          End Sub
               End Function
    End Function

    Private Shared Function MessageText(box As Form) As String
        ' The message box draws its text itself and keeps it in a field.
        Dim field = box.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        Return If(field Is Nothing, "", CStr(field.GetValue(box)))
    End Function

    ''' <summary>Types the path into the open file dialog and confirms it; Nothing cancels the dialog.</summary>
    Public Shared Function PickFile(path As String) As Func(Of EditorRun, Action)
        Return Function(run)
                   Dim dialog = OpenDialog("DialogForm")
                   If dialog Is Nothing Then Return Nothing
                   Return Sub()
                              If path Is Nothing Then
                                  ButtonOf(dialog, "Cancel").PerformClick()
                              Else
                                  dialog.Controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = path
                                  dialog.Controls.OfType(Of Button)().First(Function(b) b.Text = "Open" OrElse b.Text = "Save").PerformClick()
                              End If
                          End Sub
               End Function
    End Function

    ''' <summary>Acts on the editor once it is shown and no dialog is open.</summary>
    Public Shared Function OnEditor(action As Action(Of frm_xPathEditor)) As Func(Of EditorRun, Action)
        Return Function(run)
                   If Not run.Form.Visible OrElse OpenDialog("MessageBoxForm") IsNot Nothing OrElse OpenDialog("DialogForm") IsNot Nothing Then Return Nothing
                   Return Sub() action(run.Form)
               End Function
    End Function

    ''' <summary>The Excel stand-in's window, when open.</summary>
    Public Shared Function ExcelWindow() As Form
        Return Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Text = "Excel" AndAlso Not f.IsDisposed)
    End Function

    ''' <summary>The grid cell that Excel's window shows as active (the user's selection).</summary>
    Public Shared Function ActiveCell() As DataGridViewCell
        Return ExcelWindow().Controls.OfType(Of DataGridView)().First().CurrentCell
    End Function

    Public Shared Function Find(Of T As Control)(form As Form, name As String) As T
        Return CType(form.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>Selects the item of that text, as the user does in the list.</summary>
    Public Shared Sub Pick(form As Form, list As String, item As String)
        Dim combo = Find(Of ComboBox)(form, list)
        combo.SelectedIndex = combo.Items.IndexOf(item)
    End Sub

    Public Shared Sub Click(form As Form, button As String)
        Find(Of Button)(form, button).PerformClick()
    End Sub

    ''' <summary>Writes a one-sheet template whose A1 holds the text: 97-2003 binary for a .xlt, else OpenXML.</summary>
    Public Shared Function MakeTemplate(name As String, a1 As String) As String
        Dim folder = Path.Combine(Path.GetTempPath(), "DrariVia.Tests")
        Directory.CreateDirectory(folder)
        Dim file = Path.Combine(folder, name)
        If IO.File.Exists(file) Then
            IO.File.SetAttributes(file, FileAttributes.Normal)
            IO.File.Delete(file)
        End If
        If file.EndsWith(".xlt") Then
            Dim binary As New HSSFWorkbook()
            binary.CreateSheet("Sheet1").CreateRow(0).CreateCell(0).SetCellValue(a1)
            Using stream = IO.File.Create(file)
                binary.Write(stream)
            End Using
            Return file
        End If
        Using book As New XLWorkbook()
            book.AddWorksheet("Sheet1").Cell(1, 1).Value = a1
            book.SaveAs(file)
        End Using
        Return file
    End Function

    Public Shared Function CellA1(file As String) As String
        If file.EndsWith(".xlt") Then
            Using stream = IO.File.OpenRead(file)
                Return New HSSFWorkbook(stream).GetSheetAt(0).GetRow(0).GetCell(0).StringCellValue
            End Using
        End If
        Using book As New XLWorkbook(file)
            Return book.Worksheet(1).Cell(1, 1).GetString()
        End Using
    End Function
End Class
