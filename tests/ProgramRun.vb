Imports System.Reflection
Imports pdaSync

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the program's main form, as its start makes it, on a fresh copy of the stubs sample in a
''' folder of its own that also holds help\ and posnot.wav. It answers the message boxes and input
''' boxes the program opens and records their text.
''' </summary>
Friend NotInheritable Class ProgramRun
    Implements IDisposable

    Public ReadOnly Folder As String
    Public ReadOnly Texts As New List(Of String)
    ''' <summary>What is typed into an input box.</summary>
    Public InputAnswer As String = ""
    ''' <summary>The file picked in a file dialog; a bare name is picked in the folder that the dialog opens in.</summary>
    Public PickFile As String = ""
    Private shownFolder As String = ""
    Private WithEvents Answerer As New Timer With {.Interval = 20}

    Public Sub New()
        Folder = Path.Combine(Path.GetTempPath(), "pdaSync-" & Guid.NewGuid().ToString("N"))
        Dim program As String = AppDomain.CurrentDomain.BaseDirectory
        Dim repo As String = program
        Do Until File.Exists(Path.Combine(repo, "stubs", "make_sample.py"))
            repo = Path.GetDirectoryName(repo.TrimEnd("/"c))
        Loop
        Using maker = Process.Start(New ProcessStartInfo("python3", """" & Path.Combine(repo, "stubs", "make_sample.py") & """ """ & Folder & """") With {.UseShellExecute = False})
            maker.WaitForExit()
        End Using
        Directory.CreateDirectory(Path.Combine(Folder, "help"))
        File.Copy(Path.Combine(program, "help", "Pdasync.htm"), Path.Combine(Folder, "help", "Pdasync.htm"))
        File.Copy(Path.Combine(program, "posnot.wav"), Path.Combine(Folder, "posnot.wav"))
        Directory.SetCurrentDirectory(Folder)
        Answerer.Start()
    End Sub

    ''' <summary>Opens a new main window, which runs the program's start on the state a new process has.</summary>
    Public Function Start() As mainForm
        Close()
        For Each part In {GetType(invModule), GetType(rwmod)}
            For Each value In part.GetFields(BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Static).Where(Function(f) Not f.IsLiteral)
                value.SetValue(Nothing, Nothing)
            Next
            part.TypeInitializer?.Invoke(Nothing, Nothing)
        Next
        Dim form As mainForm = Global.pdaSync.My.MyProject.Forms.mainForm
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    Public Sub Close()
        Global.pdaSync.My.MyProject.Forms.mainForm = Nothing
    End Sub

    ''' <summary>A path under the sample folder, given with '/'.</summary>
    Public Function Item(name As String) As String
        Return Path.Combine(Folder, name)
    End Function

    ''' <summary>Record n (from 1) of a file of fixed-width records; a short last one is padded.</summary>
    Public Function Record(name As String, length As Integer, n As Integer) As String
        Return File.ReadAllText(Item(name)).PadRight(n * length).Substring((n - 1) * length, length)
    End Function

    ''' <summary>Writes text over a record's characters from start (from 1).</summary>
    Public Sub Patch(name As String, length As Integer, n As Integer, start As Integer, text As String)
        Dim data As String = File.ReadAllText(Item(name))
        File.WriteAllText(Item(name), data.Remove((n - 1) * length + start - 1, text.Length).Insert((n - 1) * length + start - 1, text))
    End Sub

    ''' <summary>A field of a record, from character start (from 1), trimmed.</summary>
    Public Shared Function Field(record As String, start As Integer, length As Integer) As String
        Return record.Substring(start - 1, length).Trim()
    End Function

    Private Shared Function Hidden(target As Object, name As String) As Object
        Return target.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(target)
    End Function

    Private Sub Answer(sender As Object, e As EventArgs) Handles Answerer.Tick
        Dim boxes As Form() = Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Visible).ToArray()
        ' A file dialog is answered only when no message box of its own waits over it.
        Dim waiting As Boolean = boxes.Any(Function(f) f.GetType().Name = "MessageBoxForm")
        For Each box As Form In boxes
            If box.GetType().Name = "DialogForm" Then
                If waiting Then Continue For
                Dim parts = Descendants(box)
                Dim name As ComboBox = parts.OfType(Of ComboBox)().First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown)
                ' The dialog is first taken to the file's folder, then the file is opened; each
                ' Open is clicked after this tick returns, so a box that it raises is answered.
                Dim folder As String = Path.GetDirectoryName(PickFile)
                name.Text = If(shownFolder = folder, PickFile, folder)
                shownFolder = If(shownFolder = folder, "", folder)
                box.BeginInvoke(New MethodInvoker(AddressOf parts.OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = "Open").PerformClick))
            ElseIf box.DialogResult <> DialogResult.None Then
                Continue For
            ElseIf box.GetType().Name = "MessageBoxForm" Then
                Texts.Add(CStr(Hidden(box, "msgbox_text")))
                Select Case CType(Hidden(box, "msgbox_buttons"), MessageBoxButtons)
                    Case MessageBoxButtons.YesNo, MessageBoxButtons.YesNoCancel
                        box.DialogResult = DialogResult.Yes
                    Case MessageBoxButtons.RetryCancel
                        box.DialogResult = DialogResult.Cancel
                    Case Else
                        box.DialogResult = DialogResult.OK
                End Select
            ElseIf box.Modal AndAlso box.Controls.OfType(Of TextBox)().Count = 1 AndAlso box.Controls.OfType(Of Label)().Count = 1 Then
                Texts.Add(box.Controls.OfType(Of Label)().First().Text)
                box.Controls.OfType(Of TextBox)().First().Text = InputAnswer
                box.DialogResult = DialogResult.OK
            End If
        Next
    End Sub

    Private Shared Function Descendants(parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(Descendants(c)))
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Answerer.Stop()
        Close()
        Directory.SetCurrentDirectory(Path.GetTempPath())
        Directory.Delete(Folder, True)
    End Sub
End Class
