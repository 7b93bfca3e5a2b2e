Imports System.Reflection
Imports System.Windows.Forms

' Drives the program's forms as a user would: opens them, fires their private handlers, answers
' their dialogs, and reads the state their handlers keep.
Friend Module Ui
    Private Const AnyMember As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic

    Function OpenMain() As LPM_Interface.LPM_Interface
        Dim form As New LPM_Interface.LPM_Interface()
        form.Show()
        Return form
    End Function

    Function Fire(ByVal target As Object, ByVal handler As String, ParamArray args() As Object) As Object
        If args.Length = 0 Then args = New Object() {target, EventArgs.Empty}
        Return target.GetType().GetMethod(handler, AnyMember).Invoke(target, args)
    End Function

    Function Field(ByVal target As Object, ByVal name As String) As Object
        Return target.GetType().GetField(name, AnyMember).GetValue(target)
    End Function

    Sub Tick(ByVal form As LPM_Interface.LPM_Interface, Optional ByVal times As Integer = 1)
        For i = 1 To times
            Fire(form, "OnSampleTimerTick")
        Next
    End Sub

    ' The chart window the main window shows: My.Forms.Chart of the program.
    Function DefaultChart() As LPM_Interface.Chart
        Dim forms = GetType(LPM_Interface.Chart).Assembly.GetType("My.MyProject").GetProperty("Forms", BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing)
        Return CType(forms.GetType().GetProperty("Chart").GetValue(forms), LPM_Interface.Chart)
    End Function

    ' Runs act while a timer hands the first modal window it opens to answer.
    Sub Answering(ByVal answer As Action(Of Form), ByVal act As Action)
        Using t As New Timer With {.Interval = 50}
            AddHandler t.Tick, Sub()
                                   For Each f As Form In Application.OpenForms
                                       If f.Modal Then
                                           t.Stop()
                                           answer(f)
                                           Exit For
                                       End If
                                   Next
                               End Sub
            t.Start()
            act()
        End Using
    End Sub

    ' Runs act while the file dialog it opens is given path and confirmed.
    Sub ChoosingFile(ByVal path As String, ByVal act As Action)
        Answering(Sub(dialog)
                      Dim pending As New Stack(Of Control)(New Control() {dialog})
                      While pending.Count > 0
                          Dim c = pending.Pop()
                          Dim box = TryCast(c, ComboBox)
                          If box IsNot Nothing AndAlso box.DropDownStyle = ComboBoxStyle.DropDown Then box.Text = path
                          For Each child As Control In c.Controls
                              pending.Push(child)
                          Next
                      End While
                      CType(dialog.AcceptButton, Button).PerformClick()
                  End Sub, act)
    End Sub

    ' Undoes the saved settings that earlier tests leave and that change how the window starts
    ' (the test run keeps $HOME away from the user's own).
    Sub ForgetSettings()
        SaveSetting(Product(), Section(), Key(5901), "False")
        If GetSetting(Product(), "PROGRAM_SETTING", "LASTPORT") <> "" Then
            DeleteSetting(Product(), "PROGRAM_SETTING", "LASTPORT")
        End If
    End Sub

    Function TempFile(ByVal name As String) As String
        Dim dir = IO.Path.Combine(IO.Path.GetTempPath(), "lpm-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(dir)
        Return IO.Path.Combine(dir, name)
    End Function

    ' The program's own names for its saved settings.
    Function Product() As String
        Return GetType(LPM_Interface.LPM_Interface).Assembly.GetCustomAttribute(Of AssemblyProductAttribute)().Product
    End Function

    Function Section() As String
        Return App.Text.ResourceStrings.GetString(2944)
    End Function

    Function Key(ByVal id As Integer) As String
        Return App.Text.ResourceStrings.GetString(id)
    End Function
End Module
