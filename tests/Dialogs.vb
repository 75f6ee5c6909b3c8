''' <summary>
''' Answers the message boxes and modal forms that a job opens on the test's own (UI) thread,
''' as a person would, and keeps what they said.
''' </summary>
Public Module Dialogs

    ''' <summary>Caption and text of each message box answered, in order.</summary>
    Public Shown As New List(Of String)

    ''' <summary>
    ''' Runs job; every message box or other modal form that opens meanwhile is answered with the
    ''' next of answers (the last repeats). A form of another kind may be handled first by handle.
    ''' </summary>
    Public Sub Answering(ByVal job As Action, ByVal answers As DialogResult(), Optional ByVal handle As Func(Of Form, Boolean) = Nothing)
        Shown.Clear()
        Dim known As New HashSet(Of Form)(Application.OpenForms.Cast(Of Form)())
        Dim count As Integer = 0
        Dim timer As New Timer With {.Interval = 150}
        AddHandler timer.Tick,
            Sub()
                For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                    If known.Contains(f) OrElse Not f.Visible OrElse Not f.Modal Then Continue For
                    If f.GetType().Name = "MessageBoxForm" Then
                        Dim text = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                        Shown.Add(f.Text & ": " & CStr(text?.GetValue(f)))
                    ElseIf handle IsNot Nothing AndAlso handle(f) Then
                        Continue For
                    End If
                    f.DialogResult = answers(Math.Min(count, answers.Length - 1))
                    count += 1
                    f.Close()
                Next
            End Sub
        timer.Start()
        Try
            job()
        Finally
            timer.Stop()
            timer.Dispose()
        End Try
    End Sub

    ''' <summary>Clicks the button (or other control) the way a click does, through its Click handlers.</summary>
    Public Sub Click(ByVal button As Control)
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(button, {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Runs job, answering message boxes and folder dialogs with OK (a Yes/No question goes on) and
    ''' Mono's file dialogs by typing names into their name box and pressing Open or Save; other
    ''' forms go to look first.
    ''' </summary>
    Public Sub Answering(ByVal job As Action, Optional ByVal names As String = "", Optional ByVal look As Action(Of Form) = Nothing)
        Answering(job, {DialogResult.OK},
            Function(dialog)
                Dim all = Descendants(dialog).ToList()
                Dim box = all.FirstOrDefault(Function(c) c.GetType() Is GetType(ComboBox) AndAlso CType(c, ComboBox).DropDownStyle = ComboBoxStyle.DropDown)
                Dim button = all.OfType(Of Button)().FirstOrDefault(Function(b) b.Text = "Open" OrElse b.Text = "Save")
                If box Is Nothing OrElse button Is Nothing Then
                    If look IsNot Nothing Then look(dialog)
                    Return False
                End If
                box.Text = names
                button.PerformClick()
                Return True
            End Function)
    End Sub

    Private Iterator Function Descendants(ByVal parent As Control) As IEnumerable(Of Control)
        For Each c As Control In parent.Controls
            Yield c
            For Each d In Descendants(c)
                Yield d
            Next
        Next
    End Function

    ''' <summary>Runs job with a fake xdg-open first on the PATH, and gives what it was asked to open.</summary>
    Public Function Opened(ByVal job As Action, ByVal dir As String) As String()
        Dim fake As String = Path.Combine(dir, "bin")
        Directory.CreateDirectory(fake)
        File.WriteAllText(Path.Combine(fake, "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$1"" >> """ & Path.Combine(dir, "opened.txt") & """" & vbLf)
        Tool("chmod", "+x """ & Path.Combine(fake, "xdg-open") & """")
        Dim search As String = Environment.GetEnvironmentVariable("PATH")
        Environment.SetEnvironmentVariable("PATH", fake & ":" & search)
        Try
            job()
        Finally
            Environment.SetEnvironmentVariable("PATH", search)
        End Try
        Dim log As String = Path.Combine(dir, "opened.txt")
        For i As Integer = 1 To 50
            If File.Exists(log) Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Threading.Thread.Sleep(200)
        Return File.ReadAllLines(log)
    End Function

End Module
