Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Drives the program's forms the way a user does: show, pump messages, read back.</summary>
Module UI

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
        Dim flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic
        app.GetType.GetMethod("OnCreateMainForm", flags).Invoke(app, Nothing)
        Dim frm As Form = CType(app.GetType.GetProperty("MainForm", flags).GetValue(app), Form)
        frm.Show()
        Return frm
    End Function

    ''' <summary>Clicks a main menu item and returns the form it opened.</summary>
    Function OpenFromMenu(Of T As Form)(ByVal item As ToolStripItem) As T
        item.PerformClick()
        Dim frm As T = Application.OpenForms.OfType(Of T).Last
        WaitFor(Function() frm.Visible, 5)
        Return frm
    End Function

    ''' <summary>Runs the action and closes the message boxes it shows; returns their texts.</summary>
    Function MessagesOf(ByVal action As Action) As List(Of String)
        Dim texts As New List(Of String)
        Dim closer As New Timer With {.Interval = 50}
        AddHandler closer.Tick, Sub()
                                    For Each box As Form In Application.OpenForms.OfType(Of Form).Where(Function(f) f.GetType.Name = "MessageBoxForm").ToList
                                        texts.Add(CStr(box.GetType.GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(box)))
                                        box.Close()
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

    ''' <summary>Closes every form a test left open.</summary>
    Sub CloseAll()
        For Each frm As Form In Application.OpenForms.OfType(Of Form).ToList
            frm.Close()
            frm.Dispose()
        Next
        Application.DoEvents()
    End Sub
End Module
