' Stand-in for the Be.Windows.Forms hex editor package (HexBox, DynamicByteProvider, HexCasing),
' which no package registry here serves. It holds only the members that this program's forms
' call: a control that shows bytes as hex rows with a string view, selects them by mouse and
' keys, takes typed hex digits, and cuts, copies, pastes and finds bytes.
Imports System.ComponentModel
Imports System.IO

Namespace Global.Be.Windows.Forms

    Public Enum HexCasing
        Upper
        Lower
    End Enum

    ''' <summary>The bytes of a provider, with GetBytes for the whole list.</summary>
    Public Class ByteCollection
        Inherits List(Of Byte)

        Public Function GetBytes() As Byte()
            Return ToArray()
        End Function
    End Class

    ''' <summary>A growable byte list that a HexBox shows and edits.</summary>
    Public Class DynamicByteProvider

        Public ReadOnly Property Bytes As New ByteCollection

        Public Sub New(ByVal data As Byte())
            Bytes.AddRange(data)
        End Sub

        Public ReadOnly Property Length As Long
            Get
                Return Bytes.Count
            End Get
        End Property

        ''' <summary>
        ''' Raises no Changed or LengthChanged event, unlike the library's DynamicByteProvider,
        ''' which raises both after an insert or delete.
        ''' </summary>
        Public Sub InsertBytes(ByVal index As Long, ByVal data As Byte())
            Bytes.InsertRange(CInt(index), data)
        End Sub

        Public Sub DeleteBytes(ByVal index As Long, ByVal length As Long)
            Bytes.RemoveRange(CInt(index), CInt(Math.Min(length, Bytes.Count - index)))
        End Sub
    End Class

    ''' <summary>
    ''' Shows a provider's bytes as rows: the offset, the bytes in hex and the bytes as text. A
    ''' click or Shift with the arrow keys selects; hex digits typed at the caret insert a byte
    ''' and then set its low digit, unless the box is ReadOnly.
    ''' </summary>
    Public Class HexBox
        Inherits Control

        Private Const ClipboardFormat As String = "BinaryData"
        Private WithEvents vScroll As New VScrollBar With {.Dock = DockStyle.Right}
        Private _provider As DynamicByteProvider
        Private _selStart, _selLength, _anchor As Long
        Private _lowDigit As Boolean
        Private _topLine As Integer
        Private _bytesPerLine As Integer = 16

        Public Event SelectionLengthChanged As EventHandler

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.Selectable, True)
            BackColor = SystemColors.Window
            Controls.Add(vScroll)
        End Sub

        Public Property HexCasing As HexCasing = HexCasing.Upper
        Public Property LineInfoVisible As Boolean
        Public Property LineInfoForeColor As Color
        Public Property StringViewVisible As Boolean
        ''' <summary>
        ''' Stored but never read here: layout always uses BytesPerLine, whereas in the library a
        ''' False value makes the box fit the bytes per line to its width.
        ''' </summary>
        Public Property UseFixedBytesPerLine As Boolean
        Public Property ShadowSelectionColor As Color = Color.FromArgb(100, 60, 188, 255)
        Public Property [ReadOnly] As Boolean

        Public Property BytesPerLine As Integer
            Get
                Return _bytesPerLine
            End Get
            Set(ByVal value As Integer)
                _bytesPerLine = Math.Max(1, value)
                UpdateScroll()
            End Set
        End Property

        Public Property VScrollBarVisible As Boolean
            Get
                Return vScroll.Visible
            End Get
            Set(ByVal value As Boolean)
                vScroll.Visible = value
                UpdateScroll()
            End Set
        End Property

        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property ByteProvider As DynamicByteProvider
            Get
                Return _provider
            End Get
            Set(ByVal value As DynamicByteProvider)
                _provider = value
                _selStart = 0 : _topLine = 0
                SelectionLength = 0
                UpdateScroll()
            End Set
        End Property

        Private ReadOnly Property Count As Long
            Get
                Return If(_provider Is Nothing, 0, _provider.Length)
            End Get
        End Property

        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property SelectionStart As Long
            Get
                Return _selStart
            End Get
            Set(ByVal value As Long)
                _selStart = Math.Max(0, Math.Min(value, Count))
                _anchor = _selStart
                _lowDigit = False
                SelectionLength = Math.Min(_selLength, Count - _selStart)
                Invalidate()
            End Set
        End Property

        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property SelectionLength As Long
            Get
                Return _selLength
            End Get
            Set(ByVal value As Long)
                value = Math.Max(0, Math.Min(value, Count - _selStart))
                If value = _selLength Then Return
                _selLength = value
                Invalidate()
                RaiseEvent SelectionLengthChanged(Me, EventArgs.Empty)
            End Set
        End Property

#Region "Layout"
        Private ReadOnly Property CharSize As Size
            Get
                Dim one As Size = TextRenderer.MeasureText("00000000", Font, Size.Empty, TextFormatFlags.NoPadding)
                Return New Size(Math.Max(1, one.Width \ 8), Math.Max(1, one.Height))
            End Get
        End Property

        Private ReadOnly Property HexLeft As Integer
            Get
                Return If(LineInfoVisible, 10 * CharSize.Width, CharSize.Width \ 2)
            End Get
        End Property

        Private ReadOnly Property TextLeft As Integer
            Get
                Return HexLeft + (3 * _bytesPerLine + 1) * CharSize.Width
            End Get
        End Property

        Private ReadOnly Property VisibleLines As Integer
            Get
                Return Math.Max(1, ClientSize.Height \ CharSize.Height)
            End Get
        End Property

        Private Sub UpdateScroll()
            Dim lines As Integer = CInt(Count \ _bytesPerLine) + 1
            vScroll.Maximum = Math.Max(0, lines - 1)
            vScroll.LargeChange = VisibleLines
            _topLine = Math.Max(0, Math.Min(_topLine, lines - 1))
            vScroll.Value = Math.Min(_topLine, vScroll.Maximum)
            Invalidate()
        End Sub

        Protected Overrides Sub OnResize(ByVal e As EventArgs)
            MyBase.OnResize(e)
            UpdateScroll()
        End Sub

        Private Sub vScroll_Scroll(ByVal sender As Object, ByVal e As ScrollEventArgs) Handles vScroll.Scroll
            _topLine = e.NewValue
            Invalidate()
        End Sub

        Public Sub ScrollByteIntoView(ByVal index As Long)
            Dim line As Integer = CInt(Math.Max(0, index) \ _bytesPerLine)
            If line < _topLine Then
                _topLine = line
            ElseIf line >= _topLine + VisibleLines Then
                _topLine = line - VisibleLines + 1
            End If
            UpdateScroll()
        End Sub

        ''' <summary>The byte under a point of the hex or string view, or -1.</summary>
        Private Function ByteAt(ByVal pt As Point) As Long
            Dim cs As Size = CharSize
            Dim col As Integer
            If pt.X >= HexLeft AndAlso pt.X < TextLeft - cs.Width Then
                col = (pt.X - HexLeft) \ (3 * cs.Width)
            ElseIf StringViewVisible AndAlso pt.X >= TextLeft Then
                col = Math.Min(_bytesPerLine - 1, (pt.X - TextLeft) \ cs.Width)
            Else
                Return -1
            End If
            Return Math.Min(Count, CLng(_topLine + pt.Y \ cs.Height) * _bytesPerLine + col)
        End Function
#End Region

#Region "Painting"
        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g As Graphics = e.Graphics
            Dim cs As Size = CharSize
            Dim fmt As String = If(HexCasing = HexCasing.Lower, "x2", "X2")
            Dim selBrush As Color = If(Focused, SystemColors.Highlight, ShadowSelectionColor)
            Dim infoColor As Color = If(LineInfoForeColor.IsEmpty, SystemColors.GrayText, LineInfoForeColor)
            For line As Integer = 0 To VisibleLines
                Dim first As Long = CLng(_topLine + line) * _bytesPerLine
                If first > Count OrElse (first = Count AndAlso first > 0 AndAlso Count Mod _bytesPerLine <> 0) Then Exit For
                Dim y As Integer = line * cs.Height
                If LineInfoVisible Then TextRenderer.DrawText(g, first.ToString("X8"), Font, New Point(0, y), infoColor, TextFormatFlags.NoPadding)
                For i As Long = first To Math.Min(first + _bytesPerLine, Count) - 1
                    Dim col As Integer = CInt(i - first)
                    Dim b As Byte = _provider.Bytes(CInt(i))
                    Dim hexPt As New Point(HexLeft + 3 * col * cs.Width, y)
                    Dim txtPt As New Point(TextLeft + col * cs.Width, y)
                    Dim selected As Boolean = i >= _selStart AndAlso i < _selStart + _selLength
                    If selected Then
                        Using br As New SolidBrush(selBrush)
                            g.FillRectangle(br, hexPt.X, y, 2 * cs.Width, cs.Height)
                            If StringViewVisible Then g.FillRectangle(br, txtPt.X, y, cs.Width, cs.Height)
                        End Using
                    End If
                    Dim fore As Color = If(selected AndAlso Focused, SystemColors.HighlightText, ForeColor)
                    TextRenderer.DrawText(g, b.ToString(fmt), Font, hexPt, fore, TextFormatFlags.NoPadding)
                    If StringViewVisible Then TextRenderer.DrawText(g, If(b >= 32 AndAlso b < 127, ChrW(b).ToString, "."), Font, txtPt, fore, TextFormatFlags.NoPadding)
                Next
            Next
            If Focused AndAlso _selLength = 0 Then
                Dim line As Integer = CInt(_selStart \ _bytesPerLine) - _topLine
                Dim x As Integer = HexLeft + CInt(3 * (_selStart Mod _bytesPerLine) + If(_lowDigit, 1, 0)) * cs.Width
                g.DrawLine(SystemPens.WindowText, x, line * cs.Height, x, (line + 1) * cs.Height - 1)
            End If
        End Sub

        Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
            MyBase.OnGotFocus(e)
            Invalidate()
        End Sub

        Protected Overrides Sub OnLostFocus(ByVal e As EventArgs)
            MyBase.OnLostFocus(e)
            Invalidate()
        End Sub
#End Region

#Region "Mouse and keys"
        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            Focus()
            Dim index As Long = ByteAt(e.Location)
            If e.Button = MouseButtons.Left AndAlso index >= 0 Then
                SelectionLength = 0
                SelectionStart = index
            End If
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            Dim index As Long = ByteAt(e.Location)
            If e.Button = MouseButtons.Left AndAlso index >= 0 Then SelectTo(index)
        End Sub

        Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            _topLine = Math.Max(0, _topLine - Math.Sign(e.Delta) * 3)
            UpdateScroll()
        End Sub

        ''' <summary>Selects from the anchor to the given byte, keeping the anchor.</summary>
        Private Sub SelectTo(ByVal index As Long)
            Dim anchor As Long = _anchor
            _selStart = Math.Min(anchor, index)
            _lowDigit = False
            SelectionLength = Math.Abs(index - anchor)
            _anchor = anchor
            ScrollByteIntoView(index)
        End Sub

        Protected Overrides Function IsInputKey(ByVal keyData As Keys) As Boolean
            Select Case keyData And Keys.KeyCode
                Case Keys.Left, Keys.Right, Keys.Up, Keys.Down, Keys.Home, Keys.End, Keys.PageUp, Keys.PageDown
                    Return True
            End Select
            Return MyBase.IsInputKey(keyData)
        End Function

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If e.Handled Then Return
            Dim caret As Long = If(_selLength > 0 AndAlso _anchor = _selStart, _selStart + _selLength, _selStart)
            Dim target As Long
            Select Case e.KeyCode
                Case Keys.Left : target = caret - 1
                Case Keys.Right : target = caret + 1
                Case Keys.Up : target = caret - _bytesPerLine
                Case Keys.Down : target = caret + _bytesPerLine
                Case Keys.PageUp : target = caret - _bytesPerLine * VisibleLines
                Case Keys.PageDown : target = caret + _bytesPerLine * VisibleLines
                Case Keys.Home : target = 0
                Case Keys.End : target = Count
                Case Keys.Delete, Keys.Back
                    If Not [ReadOnly] Then
                        If _selLength = 0 AndAlso e.KeyCode = Keys.Back AndAlso _selStart > 0 Then SelectionStart = _selStart - 1 : SelectionLength = 1
                        If _selLength = 0 AndAlso e.KeyCode = Keys.Delete Then SelectionLength = 1
                        DeleteSelection()
                    End If
                    e.Handled = True
                    Return
                Case Else
                    Return
            End Select
            target = Math.Max(0, Math.Min(target, Count))
            If e.Shift Then
                SelectTo(target)
            Else
                SelectionLength = 0
                SelectionStart = target
                ScrollByteIntoView(target)
            End If
            e.Handled = True
        End Sub

        ''' <summary>
        ''' Only hex digits are taken, wherever the caret is; the library's HexBox also lets
        ''' characters be typed into the string view.
        ''' </summary>
        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            MyBase.OnKeyPress(e)
            Dim digit As Integer = "0123456789abcdef".IndexOf(Char.ToLowerInvariant(e.KeyChar))
            If e.Handled OrElse [ReadOnly] OrElse _provider Is Nothing OrElse digit < 0 Then Return
            If _selLength > 0 Then DeleteSelection()
            If _lowDigit Then
                _provider.Bytes(CInt(_selStart)) = CByte((_provider.Bytes(CInt(_selStart)) And &HF0) Or digit)
                SelectionStart = _selStart + 1
            Else
                _provider.InsertBytes(_selStart, {CByte(digit << 4)})
                _lowDigit = True
                UpdateScroll()
            End If
            ScrollByteIntoView(_selStart)
            OnTextChanged(EventArgs.Empty)
            e.Handled = True
        End Sub
#End Region

#Region "Clipboard and find"
        Public Function CanCopy() As Boolean
            Return _selLength > 0
        End Function

        Public Function CanCut() As Boolean
            Return Not [ReadOnly] AndAlso CanCopy()
        End Function

        Public Function CanPaste() As Boolean
            If [ReadOnly] OrElse _provider Is Nothing Then Return False
            Dim data As IDataObject = Clipboard.GetDataObject()
            Return data IsNot Nothing AndAlso (data.GetDataPresent(ClipboardFormat) OrElse data.GetDataPresent(DataFormats.Text))
        End Function

        Public Sub Copy()
            If Not CanCopy() Then Return
            Dim selected As Byte() = _provider.Bytes.GetRange(CInt(_selStart), CInt(_selLength)).ToArray
            Dim data As New DataObject
            data.SetData(ClipboardFormat, New MemoryStream(selected))
            data.SetData(DataFormats.Text, System.Text.Encoding.ASCII.GetString(selected))
            Clipboard.SetDataObject(data, True)
        End Sub

        Public Sub Cut()
            If Not CanCut() Then Return
            Copy()
            DeleteSelection()
        End Sub

        Public Sub Paste()
            If Not CanPaste() Then Return
            Dim data As IDataObject = Clipboard.GetDataObject()
            Dim pasted As Byte()
            If data.GetDataPresent(ClipboardFormat) Then
                pasted = CType(data.GetData(ClipboardFormat), MemoryStream).ToArray
            Else
                pasted = System.Text.Encoding.ASCII.GetBytes(CStr(data.GetData(DataFormats.Text)))
            End If
            If _selLength > 0 Then DeleteSelection()
            _provider.InsertBytes(_selStart, pasted)
            SelectionStart = _selStart + pasted.Length
            UpdateScroll()
            OnTextChanged(EventArgs.Empty)
        End Sub

        Private Sub DeleteSelection()
            _provider.DeleteBytes(_selStart, _selLength)
            SelectionLength = 0
            SelectionStart = _selStart
            UpdateScroll()
            OnTextChanged(EventArgs.Empty)
        End Sub

        ''' <summary>Selects the first match at or after start and returns its index, or -1.</summary>
        Public Function Find(ByVal bytes As Byte(), ByVal start As Long) As Long
            If _provider Is Nothing OrElse bytes.Length = 0 Then Return -1
            Dim all As Byte() = _provider.Bytes.GetBytes
            For i As Long = Math.Max(0, start) To all.Length - bytes.Length
                Dim j As Integer = 0
                While j < bytes.Length AndAlso all(CInt(i) + j) = bytes(j)
                    j += 1
                End While
                If j = bytes.Length Then
                    SelectionLength = 0
                    SelectionStart = i
                    SelectionLength = bytes.Length
                    ScrollByteIntoView(i)
                    Return i
                End If
            Next
            Return -1
        End Function
#End Region
    End Class
End Namespace
