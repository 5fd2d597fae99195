Imports System.Reflection
Imports System.Runtime.Serialization
Imports prjEDITEXT

''' <summary>
''' Makes frmTEXT behind the integrity check, clicks its menu items and answers the modal forms
''' they open.
''' </summary>
Module Helpers

    ''' <summary>What the modal forms said: each form's title and its message or prompt.</summary>
    Public Said As New List(Of String)

    ''' <summary>A frmTEXT as frmTEXT_Load leaves it, shown.</summary>
    Function NewForm() As frmTEXT
        Dim f = CType(FormatterServices.GetUninitializedObject(GetType(frmTEXT)), frmTEXT)
        Try
            GetType(frmTEXT).GetConstructor(Type.EmptyTypes).Invoke(f, Nothing)
            Throw New InvalidOperationException("the integrity check did not stop New()")
        Catch ex As TargetInvocationException When TypeOf ex.InnerException Is FileNotFoundException
        End Try
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>A new file name in the temporary folder.</summary>
    Function TempFile(ByVal extension As String) As String
        Return Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & extension)
    End Function

    ''' <summary>
    ''' Clicks the menu item of that name and answers the modal forms that it opens, in order:
    ''' an answer is a button's text, "=" and the text to type before OK, Open or Save, or a
    ''' Sub(o As Form). Fails unless every answer was used.
    ''' </summary>
    Sub Click(ByVal f As frmTEXT, ByVal name As String, ByVal ParamArray answers() As Object)
        Dim item As ToolStripItem = Nothing
        For Each top As ToolStripMenuItem In f.MainMenu1.Items
            For Each sub1 As ToolStripItem In top.DropDownItems
                If sub1.Name = name Then item = sub1
            Next
        Next
        Said.Clear()
        Dim queue As New Queue(Of Object)(answers)
        Dim answered As New List(Of Form)
        Dim t As New Timer With {.Interval = 20}
        AddHandler t.Tick,
            Sub()
                answered.RemoveAll(Function(o) Not o.Visible)
                For Each o As Form In New List(Of Form)(Application.OpenForms.Cast(Of Form)())
                    If o.Modal AndAlso o.Visible AndAlso Not answered.Contains(o) Then
                        answered.Add(o)
                        Raise(o, "OnActivated", EventArgs.Empty)    ' no window manager activates it here
                        Said.Add(Describe(o))
                        If queue.Count = 0 Then o.Close() : Continue For
                        Answer(o, queue.Dequeue())
                    End If
                Next
            End Sub
        t.Start()
        Try
            item.PerformClick()
        Finally
            t.Dispose()
        End Try
        Application.DoEvents()
        Assert.True(queue.Count = 0, name & " left answers: " & String.Join(" / ", Said))
    End Sub

    ''' <summary>Raises an event of the control through its On method, as a key or a click does.</summary>
    Sub Raise(ByVal c As Control, ByVal method As String, ByVal e As EventArgs)
        c.GetType().GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(c, {e})
    End Sub

    Private Function Describe(ByVal o As Form) As String
        Dim text = o.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
        If text IsNot Nothing Then Return o.Text & ": " & CStr(text.GetValue(o))
        Return o.Text & ": " & String.Join(" ", o.Controls.OfType(Of Label)().Select(Function(l) l.Text))
    End Function

    Private Sub Answer(ByVal o As Form, ByVal answer As Object)
        If TypeOf answer Is [Delegate] Then
            CType(answer, [Delegate]).DynamicInvoke(o)
            Return
        End If
        Dim buttons = o.Controls.OfType(Of Button)()
        If answer.StartsWith("=") Then
            Dim box As Control = o.Controls.OfType(Of TextBox)().FirstOrDefault()
            If box Is Nothing Then
                box = o.Controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
            End If
            box.Text = Mid(answer, 2)
            buttons.First(Function(b) b.Text = "OK" Or b.Text = "Open" Or b.Text = "Save").PerformClick()
        Else
            buttons.First(Function(b) b.Text.Replace("&", "") = answer).PerformClick()
        End If
    End Sub

End Module
