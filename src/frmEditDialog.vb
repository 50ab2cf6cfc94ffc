''' <summary>
''' Lets the user edit text handed in through a clsEditDialog object and reports the outcome back to
''' that object. The constructor loads InputText into the textbox and disables Save when ReadOnly is
''' set. Save writes OutputText and drops the reference before closing, so only closes without
''' saving set Aborted. Caret line and column are refreshed on click, key-up and text change. Find
''' remembers its last search text, and F3 repeats it without prompting.
''' </summary>
Public Class frmEditDialog
    Private Const WM_CUT As Integer = &H300
    Private Const WM_COPY As Integer = &H301
    Private Const WM_PASTE As Integer = &H302

    Private _objEditDialog As clsEditDialog = Nothing

    Private Sub _updateInfo()
        'Called to update infos about current pos in status bar
        Dim strBefore As String = Me.txtEdit.Text.Substring(0, Me.txtEdit.SelectionStart)
        ' Counts the line feeds before the caret, so "ab", line feed, "cd" splits into 2 parts and
        ' gives Ln 2.
        Dim iLine As Integer = strBefore.Split(ControlChars.Lf).Length
        ' With no line feed, LastIndexOf returns -1, so the column is the length plus 1. With
        ' "ab", line feed, "cd" it is 5 - 2 = 3, a 1-based column.
        Dim iCol As Integer = strBefore.Length - strBefore.LastIndexOf(ControlChars.Lf)
        Me.lblInfo.Text = "   Ln " + iLine.ToString + ", Col " + iCol.ToString
    End Sub

    Public Sub New(ByVal objEditDialog As clsEditDialog, Optional ByVal caption As String = Nothing)
        'Dialog zum editieren von Text
        Me.InitializeComponent()
        Me._objEditDialog = objEditDialog
        If Not caption Is Nothing Then Me.Text = caption
        If objEditDialog.ReadOnly Then Me.btnSave.Enabled = False
        Me.txtEdit.Text = Me._objEditDialog.InputText
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        'Abbrechen-Button
        Me.Close()
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        'Übernehmen-Button
        Me._objEditDialog.OutputText = Me.txtEdit.Text
        ' Clearing the reference makes FormClosing skip setting Aborted after a save.
        Me._objEditDialog = Nothing
        Me.Close()
    End Sub

    Private Sub frmEditDialog_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        'Fenster wurde vom Benutzer geschlossen, dialog still offen?
        If e.CloseReason = CloseReason.UserClosing And Not Me._objEditDialog Is Nothing Then
            Me._objEditDialog.Aborted = True
        End If
    End Sub

    Private Sub txtEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEdit.Click
        Me._updateInfo()
    End Sub

    Private Sub txtEdit_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEdit.KeyUp
        Me._updateInfo()
        ' Passing Nothing as the event args tells btnFind_Click to reuse the stored search text
        ' instead of asking for it.
        If e.KeyCode = Keys.F3 Then Me.btnFind_Click(sender, Nothing)
    End Sub

    Private Sub txtEdit_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEdit.TextChanged
        Me._updateInfo()
    End Sub

    Private Sub btnCut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCut.Click
        ' Sends the standard clipboard message straight to the textbox window handle.
        Dim objCtrl As New clsWindowObject(Me.txtEdit.Handle)
        objCtrl.SendMsg(WM_CUT, 0, 0, False)
        objCtrl = Nothing
    End Sub

    Private Sub btnCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopy.Click
        Dim objCtrl As New clsWindowObject(Me.txtEdit.Handle)
        objCtrl.SendMsg(WM_COPY, 0, 0, False)
        objCtrl = Nothing
    End Sub

    Private Sub btnPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPaste.Click
        Dim objCtrl As New clsWindowObject(Me.txtEdit.Handle)
        objCtrl.SendMsg(WM_PASTE, 0, 0, False)
        objCtrl = Nothing
    End Sub

    Private Sub btnFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFind.Click
        ' Static keeps the last search text between calls for F3 and as the InputBox default.
        Static sSearchText As String = ""
        Dim sSearch As String = ""

        'Dont prompt for new search text if text is already present
        'E.g. when starting to search from F3 keyboard shortcut
        If e Is Nothing And Not sSearchText = "" Then
            sSearch = sSearchText
        Else
            ' InputBox returns an empty string on Cancel, and the check below treats that as no
            ' search.
            sSearch = InputBox("Enter the text to find:", Application.ProductName, sSearchText)
        End If

        'If user has clicked OK
        If sSearch <> "" Then
            ' Starts after the current selection, so repeated searches step to the next match,
            ' case-sensitively and without wrapping to the start.
            Dim idx As Integer = Me.txtEdit.Text.IndexOf(sSearch, Me.txtEdit.SelectionStart + Me.txtEdit.SelectionLength)
            If idx >= 0 Then
                'Search string was found
                Me.txtEdit.SelectionStart = idx
                Me.txtEdit.SelectionLength = sSearch.Length
            Else
                'Notify user
                MessageBox.Show("Cannot find """ + sSearch + """", Application.ProductName, _
                                MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        End If

        'Keep current search text
        sSearchText = sSearch

    End Sub
End Class
