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
    ''' <summary>A drop of a バッターボックス master: Box & "2 先攻_1 1/1" drops master 2 on masu 1 of inning 1.</summary>
    Public Const Box As String = "drop Solrivel.ViscoBBAddin.バッターボックス.vss "
    ''' <summary>The totals' waiting form, as Dialogs lists it.</summary>
    Public Const Waiting As String = "Visco for Baseball: 集計しています。しばらくお待ちください..."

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
        If document IsNot Nothing Then Open(document)
    End Sub

    ''' <summary>Opens a document: a file of the install folder, or a full path.</summary>
    Public Sub Open(document As String)
        Run("open """ & Path.Combine(InstallFolder, document) & """")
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
                Press(f)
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

    ''' <summary>Presses a message box's button: the first (OK, Yes) or the last (No).</summary>
    Public Shared Sub Press(m As Form, Optional last As Boolean = False)
        Dim buttons = m.Controls.OfType(Of Button)().OrderBy(Function(b) b.Left)
        If last Then buttons.Last().PerformClick() Else buttons.First().PerformClick()
    End Sub

    ''' <summary>スタメン入力 as a user fills it: both teams from the player list (visco_player.csv) with 全員追加, then OK.</summary>
    Public Shared Sub EnterBothTeams(f As Form)
        Click(f, "AddAllF")
        Find(Of TabControl)(f, "TabControl1").SelectedIndex = 1
        Click(f, "AddAllF")
        Click(f, "btnOK")
    End Sub

    ''' <summary>A new score document whose starting members are entered (EnterBothTeams); the dialogs it showed are
    ''' cleared.</summary>
    Public Shared Function Started() As AddinHost
        Dim host As New AddinHost()
        host.Answer(AddressOf EnterBothTeams)
        host.Run("click スタメン入力")
        Wait(Function() host.Dialogs.Count > 0 AndAlso Application.OpenForms.Cast(Of Form)().All(Function(f) f Is host.Window OrElse Not f.Visible))
        host.Dialogs.Clear()
        Return host
    End Function

    Public Shared Function Find(f As Form, name As String) As Control
        Return All(f).First(Function(c) c.Name = name)
    End Function

    ''' <summary>The one control of that type and name.</summary>
    Public Shared Function Find(Of T As Control)(f As Form, name As String) As T
        Return All(f).OfType(Of T)().Single(Function(c) c.Name = name)
    End Function

    Public Shared Sub Click(f As Form, name As String)
        CType(Find(f, name), Button).PerformClick()
    End Sub

    ''' <summary>Clicks the named controls of a form in order (radio buttons are checked), after the current answer has
    ''' returned, so that a dialog opened by a click is answered in turn.</summary>
    Public Shared Function Clicks(ParamArray names() As String) As Action(Of Form)
        Return Sub(f) f.BeginInvoke(New MethodInvoker(
            Sub()
                For Each n In names
                    Dim c = Find(f, n)
                    If TypeOf c Is RadioButton Then CType(c, RadioButton).Checked = True Else CType(c, Button).PerformClick()
                Next
            End Sub))
    End Function

    ''' <summary>Runs a command and hands back the dialog it opened, kept open.</summary>
    Public Shared Function Keep(host As AddinHost, command As String) As Form
        Dim kept As Form = Nothing
        host.Answer(Sub(f) kept = f)
        host.Run(command)
        Wait(Function() kept IsNot Nothing)
        Return kept
    End Function

    ''' <summary>n drops of a バッターボックス master on a masu ("1/2": inning 1, batter 2).</summary>
    Public Shared Sub Pitch(host As AddinHost, page As String, masu As String, master As Integer, n As Integer)
        For k = 1 To n
            host.Run(Box & master & " " & page & " " & masu)
        Next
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
        Return Cell(Shp(host, page, path), name)
    End Function

    Public Shared Function Cell(s As Microsoft.Office.Interop.Visio.Shape, name As String) As String
        Return s.CellsU(name).ResultStr(0)
    End Function

    ''' <summary>A new file name in the temp folder.</summary>
    Public Shared Function TempFile(ext As String) As String
        Return Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ext)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        _timer.Stop()
        Window.Run("quit")
        Window.Dispose()
    End Sub
End Class
