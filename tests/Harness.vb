Imports System.IO
Imports System.Threading

' The tests share the program's module state, as its single thread does.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts the program the way its users do: Budget.exe as a child process over an export, or the
''' Budget form shown in process as Sub main shows it, with each message box it raises read and
''' closed.
''' </summary>
Friend Module Harness

    Public ReadOnly Here As String = Path.GetDirectoryName(GetType(Harness).Assembly.Location)

    ''' <summary>
    ''' An export shipped with the tests, read as its lines.
    ''' </summary>
    Function Data(name As String) As String()
        Return File.ReadAllLines(Path.Combine(Here, "data", name))
    End Function

    ''' <summary>
    ''' The line with field n set to value, the fields being split on "|".
    ''' </summary>
    Function WithField(line As String, n As Integer, value As String) As String
        Dim fields As String() = Split(line, "|")
        fields(n) = value
        Return Join(fields, "|")
    End Function

    ''' <summary>
    ''' A new empty folder, named with the trailing separator that M14EXP needs.
    ''' </summary>
    Function NewFolder() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "budget-" & Guid.NewGuid().ToString("N")) & "/"
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    Function Written(folder As String) As TDocumentBudgetaire
        Return ModUtile.DeSerializeObject(folder & "C:\tmp\Budget.xml", GetType(TDocumentBudgetaire))
    End Function

    ''' <summary>
    ''' Runs Budget.exe over the export in a folder of its own, as the README starts it, and reads
    ''' back the document it writes there.
    ''' </summary>
    Function Generate(lines As String()) As TDocumentBudgetaire
        Dim folder As String = NewFolder()
        File.WriteAllLines(folder & "BudgetDem", lines)
        Dim start As New ProcessStartInfo("mono", """" & GetType(Budget).Assembly.Location & """")
        start.UseShellExecute = False
        start.WorkingDirectory = folder
        start.EnvironmentVariables("M14EXP") = folder
        start.EnvironmentVariables("LANG") = "fr_FR.UTF-8"
        Using program As Process = Process.Start(start)
            If Not program.WaitForExit(60000) Then
                program.Kill()
                Assert.True(False, "Budget.exe did not end by itself")
            End If
        End Using
        Return Written(folder)
    End Function

    Friend Class FormRun
        Public Folder As String = NewFolder()
        Public Messages As List(Of String)
        ''' <summary>
        ''' True when the form was still open once the program had nothing left to do but wait.
        ''' </summary>
        Public StayedOpen As Boolean

        Public ReadOnly Property WroteDocument As Boolean
            Get
                Return File.Exists(Folder & "C:\tmp\Budget.xml")
            End Get
        End Property

        Public Function Document() As TDocumentBudgetaire
            Return Written(Folder)
        End Function
    End Class

    ''' <summary>
    ''' Runs body on a thread of its own, as the program's single thread. Every tick of a timer
    ''' there reads and closes the message box that is open, or else calls idle.
    ''' </summary>
    Function Answering(body As Action, Optional idle As Action = Nothing) As List(Of String)
        Dim messages As New List(Of String)
        Dim failure As Exception = Nothing
        Dim ui As New Thread(
            Sub()
                Try
                    Using timer As New Windows.Forms.Timer With {.Interval = 100}
                        AddHandler timer.Tick,
                            Sub()
                                Dim box As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) TypeOf f IsNot Budget)
                                If box IsNot Nothing Then
                                    messages.Add(MessageText(box))
                                    box.Close()
                                ElseIf idle IsNot Nothing Then
                                    idle()
                                End If
                            End Sub
                        timer.Start()
                        body()
                    End Using
                Catch ex As Exception
                    failure = ex
                End Try
            End Sub)
        ui.SetApartmentState(ApartmentState.STA)
        ui.Start()
        Assert.True(ui.Join(60000), "the program did not end")
        If failure IsNot Nothing Then Throw New Exception("the program failed", failure)
        Return messages
    End Function

    ''' <summary>
    ''' Shows a fresh Budget form over the export in a folder of its own, with the module state of
    ''' a new process, as Sub main shows it. Once the form is shown, act is given it; a form that
    ''' is still open when nothing is left to do is closed. A Nothing export leaves BudgetDem out.
    ''' </summary>
    Function ShowForm(lines As String(), Optional act As Action(Of Budget) = Nothing) As FormRun
        Dim run As New FormRun()
        If lines IsNot Nothing Then File.WriteAllLines(run.Folder & "BudgetDem", lines)
        Environment.SetEnvironmentVariable("M14EXP", run.Folder)
        Environment.CurrentDirectory = run.Folder
        Dim form As Budget = Nothing
        Dim shown As Boolean = False
        Dim busy As Boolean = False
        run.Messages = Answering(
            Sub()
                startBud.BudgetDem.Dispose()
                startBud.BudgetDem = New Budget()
                startBud.Somm = New Object(60, 1) {}
                startBud.ComptVent = 0
                startBud.ComptPat = 0
                startBud.ComptCroi = 0
                form = startBud.BudgetDem
                AddHandler form.Shown, Sub() shown = True
                form.ShowDialog()
                form.Dispose()
            End Sub,
            Sub()
                If Not shown Or busy Then Return
                If act Is Nothing Then
                    run.StayedOpen = True
                    form.Close()
                    Return
                End If
                ' The act runs from the message loop, not from this tick, so that the ticks go on
                ' closing the message boxes that it raises.
                busy = True
                Dim doing As Action(Of Budget) = act
                act = Nothing
                form.BeginInvoke(Sub()
                                     Try
                                         doing(form)
                                     Finally
                                         busy = False
                                     End Try
                                 End Sub)
            End Sub)
        Return run
    End Function

    ''' <summary>
    ''' A click as the user makes it: a check box has no PerformClick, so its OnClick is called.
    ''' </summary>
    Sub Click(control As Control)
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(control, {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' The text of a message box: Mono draws it from a field of its MessageBoxForm.
    ''' </summary>
    Function MessageText(box As Form) As String
        Dim field = box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        If field Is Nothing Then Return box.GetType().Name & ": " & box.Text
        Return CStr(field.GetValue(box))
    End Function
End Module
