''' <summary>Temporary folders, and driving forms through their own handlers, for the tests.</summary>
Public Module TestUtil
    Public Function NewTempDir() As String
        Dim d As String = Path.Combine(Path.GetTempPath(), "ted_test_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(d)
        Return d
    End Function

    ''' <summary>The folder of the test assembly, where the program's DATA folder is copied too.</summary>
    Public Function TestBinDir() As String
        Return Path.GetDirectoryName(GetType(TestUtil).Assembly.Location)
    End Function

    ''' <summary>Texts of the message boxes that Answering answered (Mono keeps one in msgbox_text).</summary>
    Public ReadOnly Messages As New List(Of String)

    Public Function Ctl(Of T As Control)(ByVal frm As Form, ByVal name As String) As T
        Return CType(frm.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>Raises a control's event as the user's action does (OnClick, OnDragDrop ...).</summary>
    Public Sub Raise(ByVal c As Control, ByVal onMethod As String, ByVal e As System.EventArgs)
        GetType(Control).GetMethod(onMethod, System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic).Invoke(c, New Object() {e})
    End Sub

    Public Sub Click(ByVal frm As Form, ByVal name As String, Optional ByVal answer As String = "")
        Answering(Sub() Raise(Ctl(Of Control)(frm, name), "OnClick", System.EventArgs.Empty), answer)
    End Sub

    Public Sub Answering(ByVal action As System.Action, Optional ByVal answer As String = "")
        Answering(Function()
                      action()
                      Return Nothing
                  End Function, answer)
    End Sub

    ''' <summary>
    ''' Runs the action while a timer answers each modal dialog it opens (the background progress
    ''' dialogs close themselves): an empty text box gets the answer, then the default button is
    ''' pressed, or the dialog is closed if it has none.
    ''' </summary>
    Public Function Answering(ByVal action As System.Func(Of Object), Optional ByVal answer As String = "") As Object
        Dim tm As New Timer()
        tm.Interval = 100
        AddHandler tm.Tick,
            Sub()
                For Each f As Form In Application.OpenForms.Cast(Of Form)().Reverse().ToList()
                    If Not f.Modal OrElse f.GetType().Name.StartsWith("D_Background") Then Continue For
                    Dim msg As System.Reflection.FieldInfo = f.GetType().GetField("msgbox_text", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic)
                    If msg IsNot Nothing Then Messages.Add(CStr(msg.GetValue(f)))
                    For Each tb As TextBox In AllControls(f).OfType(Of TextBox)()
                        If tb.Text = "" Then tb.Text = answer
                    Next
                    If f.AcceptButton IsNot Nothing Then
                        f.AcceptButton.PerformClick()
                    Else
                        f.Close()
                    End If
                    Exit For
                Next
            End Sub
        tm.Start()
        Try
            Return action()
        Finally
            tm.Stop()
            tm.Dispose()
        End Try
    End Function

    Public Function AllControls(ByVal parent As Control) As List(Of Control)
        Dim all As New List(Of Control)
        For Each c As Control In parent.Controls
            all.Add(c)
            all.AddRange(AllControls(c))
        Next
        Return all
    End Function
End Module
