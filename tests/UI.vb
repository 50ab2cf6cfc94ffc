Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Drives the program's forms the way a user does: show, pump messages, read back.</summary>
Module UI

    Private Const Hidden As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic

    ''' <summary>Pumps messages until the condition holds or the time runs out.</summary>
    Function WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Integer = 20) As Boolean
        Dim till As Date = Date.Now.AddSeconds(seconds)
        Do
            Application.DoEvents()
            If condition() Then Return True
            Threading.Thread.Sleep(10)
        Loop While Date.Now < till
        Return condition()
    End Function

    ''' <summary>The program's main form, as its application object creates it.</summary>
    Function MainForm() As Form
        Dim app As New Global.javaSpy.My.MyApplication
        app.GetType.GetMethod("OnCreateMainForm", Hidden).Invoke(app, Nothing)
        Dim frm As Form = CType(app.GetType.GetProperty("MainForm", Hidden).GetValue(app), Form)
        frm.Show()
        Return frm
    End Function

    ''' <summary>Clicks a menu item and returns the form it opened.</summary>
    Function OpenFromMenu(Of T As Form)(ByVal item As ToolStripItem) As T
        item.PerformClick()
        Dim frm As T = Application.OpenForms.OfType(Of T).Last
        WaitFor(Function() frm.Visible, 5)
        Return frm
    End Function

    ''' <summary>
    ''' Runs the action and answers each modal dialog it opens: a message box with the reply, an
    ''' input box with the input (Cancel when Nothing), any other dialog goes to answer. Returns
    ''' the texts that the message and input boxes showed.
    ''' </summary>
    Function DialogsOf(ByVal action As Action, Optional ByVal input As String = Nothing, Optional ByVal answer As Action(Of Form) = Nothing, Optional ByVal reply As DialogResult = DialogResult.OK) As List(Of String)
        Dim texts As New List(Of String)
        Dim answered As New HashSet(Of Form)
        Dim closer As New Timer With {.Interval = 50}
        AddHandler closer.Tick, Sub()
                                    For Each box As Form In Application.OpenForms.OfType(Of Form).Where(Function(f) f.Modal AndAlso f.Visible AndAlso Not answered.Contains(f)).ToList
                                        answered.Add(box)
                                        If box.GetType.Name = "MessageBoxForm" Then
                                            texts.Add(CStr(box.GetType.GetField("msgbox_text", Hidden).GetValue(box)))
                                            box.DialogResult = reply
                                        ElseIf box.GetType Is GetType(Form) Then
                                            texts.Add(box.Controls.OfType(Of Label).First.Text)
                                            If input IsNot Nothing Then box.Controls.OfType(Of TextBox).First.Text = input
                                            box.DialogResult = If(input Is Nothing, DialogResult.Cancel, DialogResult.OK)
                                        ElseIf answer IsNot Nothing Then
                                            answer(box)
                                        End If
                                    Next
                                End Sub
        closer.Start()
        Try
            action()
            WaitFor(Function() False, 0)
        Finally
            closer.Dispose()
        End Try
        Return texts
    End Function

    ''' <summary>Answers a file dialog with a file name, as if typed and confirmed.</summary>
    Function ChooseFile(ByVal dialog As FileDialog, ByVal fileName As String) As Action(Of Form)
        Return Sub(box)
                   CType(GetType(FileDialog).GetField("fileNameComboBox", Hidden).GetValue(dialog), ComboBox).Text = fileName
                   CType(GetType(FileDialog).GetField("openSaveButton", Hidden).GetValue(dialog), Button).PerformClick()
               End Sub
    End Function

    ''' <summary>Every node of a tree, each before its children.</summary>
    Function AllNodes(ByVal nodes As TreeNodeCollection) As IEnumerable(Of TreeNode)
        Return nodes.Cast(Of TreeNode).SelectMany(Function(n) {n}.Concat(AllNodes(n.Nodes)))
    End Function

    ''' <summary>Brings forward the tabs that hold a button, as a user must, and clicks it.</summary>
    Sub Click(ByVal button As Button)
        Dim holder As Control = button
        Do While holder IsNot Nothing
            If TypeOf holder Is TabPage Then CType(holder.Parent, TabControl).SelectedTab = CType(holder, TabPage)
            holder = holder.Parent
        Loop
        button.PerformClick()
    End Sub

    ''' <summary>Raises a control's protected event method, such as OnKeyUp, as input would.</summary>
    Sub Raise(ByVal target As Object, ByVal method As String, ByVal e As EventArgs)
        target.GetType.GetMethod(method, Hidden).Invoke(target, {e})
    End Sub

    ''' <summary>A port that nothing on this machine listens on now.</summary>
    Function FreePort() As Integer
        Dim probe As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = CType(probe.LocalEndpoint, Net.IPEndPoint).Port
        probe.Stop()
        Return port
    End Function

    ''' <summary>Closes every form a test left open.</summary>
    Sub CloseAll()
        For Each frm As Form In Application.OpenForms.OfType(Of Form).ToList
            frm.Close()
            frm.Dispose()
        Next
        Application.DoEvents()
    End Sub
End Module
