Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Microsoft.Win32

''' <summary>
''' The add-in as the host (stubs/Host, the stand-in for Visio.exe) joins it: the install folder written into the
''' registry as the product's installer does, the host window with the add-in connected, a new score document from the
''' template, and the dialogs the add-in opens answered as a user would answer them.
''' </summary>
Friend NotInheritable Class AddinHost
    Implements IDisposable

    Public Shared ReadOnly InstallFolder As String = Path.GetDirectoryName(GetType(Solrivel.Visco.BaseballAddin.Connect).Assembly.Location)
    Public Const Template As String = "Visco for Baseball.vstx"

    Public ReadOnly Window As VisioHost.HostWindow
    ''' <summary>Each dialog that opened: its caption and text (a message box's message, a form's labels).</summary>
    Public ReadOnly Dialogs As New List(Of String)
    Private ReadOnly _answers As New Queue(Of Action(Of Form))
    Private ReadOnly _answered As New HashSet(Of Form)
    Private WithEvents _timer As New Timer With {.Interval = 50}

    Public Sub New(Optional document As String = Template)
        Using key = Registry.LocalMachine.CreateSubKey("SOFTWARE\Solrivel\ViscoForBaseball")
            key.SetValue("Path", InstallFolder & Path.DirectorySeparatorChar)
        End Using
        Window = VisioHost.Program.Start(Path.Combine(InstallFolder, "SolrivelViscoBaseballAddin.dll"))
        _timer.Start()
        If document IsNot Nothing Then Run("open """ & Path.Combine(InstallFolder, document) & """")
    End Sub

    Public ReadOnly Property App As Microsoft.Office.Interop.Visio.Application
        Get
            Return Window.App
        End Get
    End Property

    ''' <summary>The next dialog that opens is answered by this (e.g. fill a field and click OK); without one a dialog is
    ''' closed as with its close box, and a message box gets its first button.</summary>
    Public Sub Answer(handler As Action(Of Form))
        _answers.Enqueue(handler)
    End Sub

    ''' <summary>Runs one host command line and returns what it printed.</summary>
    Public Function Run(command As String) As String
        Dim before = Window.Output.Length
        Window.Run(command)
        Application.DoEvents()
        Return Window.Output.Substring(before)
    End Function

    Private Sub _timer_Tick(sender As Object, e As EventArgs) Handles _timer.Tick
        For Each f In Application.OpenForms.Cast(Of Form)().ToList()
            If f Is Window OrElse Not f.Visible OrElse Not _answered.Add(f) Then Continue For
            Dialogs.Add(f.Text & ": " & Describe(f))
            If _answers.Count > 0 Then
                _answers.Dequeue()(f)
            ElseIf f.GetType().Name = "MessageBoxForm" Then
                f.Controls.OfType(Of Button)().OrderBy(Function(b) b.Left).First().PerformClick()
            Else
                f.Close()
            End If
        Next
    End Sub

    ''' <summary>A message box's message, or the texts of a form's labels.</summary>
    Private Shared Function Describe(f As Form) As String
        Dim message = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        If message IsNot Nothing Then Return CStr(message.GetValue(f))
        Return String.Join(" ", All(f).OfType(Of Label)().Select(Function(l) l.Text))
    End Function

    Public Shared Function All(c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control)().SelectMany(Function(x) {x}.Concat(All(x)))
    End Function

    ''' <summary>A new score document whose starting members are entered as a user does in スタメン入力: each team's
    ''' players of the sample CSV, then 確定; the dialogs it showed are cleared.</summary>
    Public Shared Function Started() As AddinHost
        Dim host As New AddinHost()
        host.Answer(Sub(f)
                        Click(f, "AddAllF")
                        CType(Find(f, "TabControl1"), TabControl).SelectedIndex = 1
                        Click(f, "AddAllF")
                        Click(f, "btnOK")
                    End Sub)
        host.Run("click スタメン入力")
        Wait(Function() host.Dialogs.Count > 0 AndAlso Application.OpenForms.Cast(Of Form)().All(Function(f) f Is host.Window OrElse Not f.Visible))
        host.Dialogs.Clear()
        Return host
    End Function

    Public Shared Function Find(f As Form, name As String) As Control
        Return All(f).First(Function(c) c.Name = name)
    End Function

    Public Shared Sub Click(f As Form, name As String)
        CType(Find(f, name), Button).PerformClick()
    End Sub

    ''' <summary>Lets the dialogs be answered until done, for 10 seconds at most.</summary>
    Public Shared Sub Wait(done As Func(Of Boolean))
        Dim t = Date.Now.AddSeconds(10)
        While Not done() AndAlso Date.Now < t
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
    End Sub

    ''' <summary>A shape by its path on the page ("1/5": masu 5 of inning 1).</summary>
    Public Shared Function Shp(host As AddinHost, page As String, path As String) As Microsoft.Office.Interop.Visio.Shape
        Dim names = path.Split("/"c)
        Dim s = host.App.ActiveDocument.Pages(page).Shapes(names(0))
        For Each n In names.Skip(1)
            s = s.Shapes(n)
        Next
        Return s
    End Function

    ''' <summary>A cell's result on the shape at that path.</summary>
    Public Shared Function Cell(host As AddinHost, page As String, path As String, name As String) As String
        Return Shp(host, page, path).CellsU(name).ResultStr(0)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        _timer.Stop()
        Window.Run("quit")
        Window.Dispose()
    End Sub
End Class
