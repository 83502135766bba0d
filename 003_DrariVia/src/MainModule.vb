' Runs the editor form with the command-line arguments after hooking assembly resolution, so
' IXControls loads from the parent of the executable's folder; startup exceptions appear in a
' message box. WindowHandleWrapper presents a raw handle as an IWin32Window.
Imports System.IO
Imports System.Reflection
Imports System.Threading

Module MainModule
    <STAThread>
    Public Sub Main(args As String())
        ' Registered before the form is built, so the first use of the control library can already
        ' be resolved.
        AddHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf MyResolveEventHandler
        Try
            Application.EnableVisualStyles()
            System.Threading.Thread.CurrentThread.CurrentUICulture = Thread.CurrentThread.CurrentCulture
            Application.Run(New frm_xPathEditor(args))
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub
    Public Function MyResolveEventHandler(ByVal sender As Object, ByVal args As ResolveEventArgs) As System.Reflection.Assembly
        If args.Name.StartsWith("IXControls") Then
            Dim path As String = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)
            ' Drops the last folder segment, e.g. C:\App\bin becomes C:\App.
            path = path.Substring(0, path.LastIndexOf(System.IO.Path.DirectorySeparatorChar))
            Return System.Reflection.Assembly.LoadFrom(System.IO.Path.Combine(path, "IXControls.dll"))
        End If
        ' Returning Nothing leaves any other unresolved assembly to fail normally.
        Return Nothing
    End Function
End Module
Public Class WindowHandleWrapper
    Implements System.Windows.Forms.IWin32Window

    Private _hwnd As IntPtr

    Public Sub New(ByVal handle As IntPtr)
        _hwnd = handle
    End Sub

    Public ReadOnly Property Handle() As IntPtr _
                            Implements System.Windows.Forms.IWin32Window.Handle
        Get
            Return _hwnd
        End Get
    End Property
End Class
