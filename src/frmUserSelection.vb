' Shows a pick list in a ListView. The constructor fills it from a clsUserSelection object,
' reading columns and rows through 1-based indexes. Choose writes the selected item's zero-based
' index back to that object's retIndex and closes the form. Cancel writes -1 instead and is hidden
' when AllowCancel is false. Double-click goes through Choose, and F3 repeats the last Find
' without prompting. Find scans forward from the selection and may wrap once to the top.
Imports System.Windows.Forms

Public Class frmUserSelection

    Private _objUserSelection As clsUserSelection = Nothing
    '====================================================================================
    Public Sub New(ByVal objUserSelection As clsUserSelection, Optional ByVal caption As String = Nothing)
        InitializeComponent()
        _objUserSelection = objUserSelection

        Dim nColumns As Integer = _objUserSelection.GetColumnCount()
        Dim nRows As Integer = _objUserSelection.GetRowCount()

        For i As Integer = 1 To nColumns
            With Me.lvData.Columns.Add(_objUserSelection.GetColumn(i))
                ' Each column gets an equal share of the client width, less 20 pixels spread
                ' across all columns. For example, a width of 400 with 4 columns gives 100 - 5 =
                ' 95. With zero columns the loop never runs, so nothing is divided by zero.
                .Width = Math.Round(lvData.ClientSize.Width / nColumns) - (20 / nColumns)
            End With
        Next i

        'Fill the list
        Dim lvItem As ListViewItem
        For i As Integer = 1 To nRows
            Dim row() As String = _objUserSelection.GetRow(i)
            ' The first entry of each row becomes the item text and the rest become subitems. Rows
            ' are added in order, so GetRow(i) ends up at ListView index i-1.
            lvItem = Me.lvData.Items.Add(row(0))
            For j As Integer = 1 To row.GetUpperBound(0)
                lvItem.SubItems.Add(row(j))
            Next j
        Next i

        ' The caption only replaces the designer title when the caller passes one.
        If Not (caption Is Nothing) Then Me.Text = caption

        If Not _objUserSelection.AllowCancel Then
            'Hide Cancel
            Me.btnCancel.Visible = False
            ' With Cancel hidden, Choose is centred using the whole form width.
            Me.btnChoose.Left = (Me.Width - Me.btnChoose.Width) / 2
        End If
    End Sub
    '====================================================================================
    Private Sub _showWaitCursor(ByVal bShow As Boolean)

        If bShow Then
            Me.Cursor = Cursors.WaitCursor
            Me.UseWaitCursor = True
        Else
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Arrow
        End If

    End Sub
    '====================================================================================
    'If user presses F3
    Private Sub lvData_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lvData.KeyUp

        ' Passing Nothing as the event args tells btnFind_Click to reuse the last search text
        ' instead of prompting.
        If e.KeyCode = Keys.F3 Then btnFind_Click(sender, Nothing)

    End Sub
    '====================================================================================
    Private Sub lvData_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvData.MouseDoubleClick

        ' PerformClick routes through btnChoose_Click, so a double-click gets the same check and
        ' sets the same retIndex.
        If Me.lvData.SelectedItems.Count > 0 Then btnChoose.PerformClick()

    End Sub
    '====================================================================================
    Private Sub btnChoose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnChoose.Click
        If (Me.lvData.SelectedItems.Count = 0) Then
            MessageBox.Show("Please make a selection.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.lvData.Focus()
            Return
        End If
        ' The index is positional in the ListView, and this mapping to GetRow holds only while
        ' item order matches insertion order.
        _objUserSelection.retIndex = Me.lvData.SelectedItems(0).Index
        Me.Close()
    End Sub
    '====================================================================================
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        _objUserSelection.retIndex = -1
        Me.Close()
    End Sub
    '====================================================================================
    Private Sub btnFind_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFind.Click
        ' A Static local keeps the last search term between calls. It also serves as the default
        ' text in the InputBox.
        Static strLastFound As String = ""
        Dim strSearch As String = ""
        Dim lvItem As ListViewItem = Nothing

        If ((e Is Nothing) And (strLastFound <> "")) Then
            strSearch = strLastFound
        Else
            ' If the InputBox is cancelled it returns an empty string. That clears the stored
            ' term, and the method returns at the empty check.
            strSearch = InputBox("Enter the text to find:", "Find", strLastFound)
        End If
        strLastFound = strSearch

        ' Both sides are lowercased, so matching ignores case.
        strSearch = strSearch.ToLower()
        If strSearch = "" Then Return

        Dim bSearchedWholeList As Boolean = False
        If Me.lvData.SelectedItems.Count > 0 Then
            lvItem = Me.lvData.SelectedItems.Item(0)

            ' Searching starts after the selection. For example, with 5 items and index 2
            ' selected, it starts at index 3. If the last item is selected or nothing is selected,
            ' it starts at 0 and the whole list is flagged as covered.
            If lvItem.Index + 1 < Me.lvData.Items.Count Then        'Start searching with the next item?
                lvItem = Me.lvData.Items(lvItem.Index + 1)
            ElseIf Me.lvData.Items.Count > 0 Then                   'No, then start with the first
                lvItem = Me.lvData.Items(0)
                bSearchedWholeList = True
            End If
        ElseIf Me.lvData.Items.Count > 0 Then                       'Start searching with the first item
            lvItem = Me.lvData.Items(0)
            bSearchedWholeList = True
        End If

        Me._showWaitCursor(True)
        ' On an empty list lvItem stays Nothing, the loop is skipped, and "Cannot find" is shown.
        Do While (Not lvItem Is Nothing)

            If lvItem.Text.ToLower.Contains(strSearch) Then Exit Do

            If lvItem.SubItems.Count > 0 Then               'Check other subitems too
                ' A ListView's SubItems collection begins with the item's own text, followed by
                ' the other columns.
                For Each lvSubItem As ListViewItem.ListViewSubItem In lvItem.SubItems
                    If lvSubItem.Text.ToLower.Contains(strSearch) Then Exit Do
                Next lvSubItem
            End If

            If lvItem.Index + 1 < Me.lvData.Items.Count Then
                lvItem = Me.lvData.Items(lvItem.Index + 1)

            ElseIf Not bSearchedWholeList Then
                If MessageBox.Show("Cannot find """ & strLastFound & """" & vbCrLf & vbCrLf & _
                                   "Would you like to search from the beginning?", _
                                   Application.ProductName, MessageBoxButtons.OKCancel, _
                                   MessageBoxIcon.Question) = Windows.Forms.DialogResult.OK Then
                    lvItem = Me.lvData.Items(0)
                    bSearchedWholeList = True
                Else
                    lvItem = Nothing
                End If
            Else
                lvItem = Nothing
            End If

        Loop
        Me._showWaitCursor(False)

        If Not lvItem Is Nothing Then               'Found item :)
            lvItem.EnsureVisible()
            lvItem.Focused = True
            ' Selecting the match moves the starting point, so the next F3 continues after it.
            lvItem.Selected = True
        Else
            MessageBox.Show("Cannot find """ & strLastFound & """", Application.ProductName, _
                            MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub
    '====================================================================================
End Class
