' Shows the machine's IP, TCP, UDP and ICMP counters in four list views and keeps them current.
' Load fills each list with one labelled row per counter and empty value cells. Each of the four
' timer handlers calls its IP Helper statistics function and, on success, writes each field of the
' returned structure into the row at the matching index. Shown runs all four handlers once so
' values appear before the first tick, and the copy menu handlers read the rows back out as
' tab-separated text for the clipboard. Row order in Load, field order in the structures and index
' order in the handlers must all stay in step.
Imports System.Runtime.InteropServices

''' <summary>
''' The form keeps no fields of its own: all state lives in the list view rows, which Load creates
''' once and the timer handlers overwrite in place, so each list's row count stays fixed after Load.
''' </summary>
Public Class frmNetStats

#Region "Win32 Structures"

    'IP Stats Structure
    <StructLayoutAttribute(LayoutKind.Sequential)> _
    Friend Structure MIB_IPSTATS
        ''' <summary>
        ''' Sequential layout makes the marshaler place these fields in declaration order, each an
        ''' Integer of 4 bytes, so the order here must match the native IP statistics record
        ''' exactly; moving or removing one field shifts every later counter. The values land in
        ''' lvIP rows 0 to 22 in this same order.
        ''' </summary>
        Dim dwForwarding As Integer
        Dim dwDefaultTTL As Integer
        Dim dwInReceives As Integer
        Dim dwInHdrErrors As Integer
        Dim dwInAddrErrors As Integer
        Dim dwForwDatagrams As Integer
        Dim dwInUnknownProtos As Integer
        Dim dwInDiscards As Integer
        Dim dwInDelivers As Integer
        Dim dwOutRequests As Integer
        Dim dwRoutingDiscards As Integer
        Dim dwOutDiscards As Integer
        Dim dwOutNoRoutes As Integer
        Dim dwReasmTimeout As Integer
        Dim dwReasmReqds As Integer
        Dim dwReasmOks As Integer
        Dim dwReasmFails As Integer
        Dim dwFragOks As Integer
        Dim dwFragFails As Integer
        Dim dwFragCreates As Integer
        Dim dwNumIf As Integer
        Dim dwNumAddr As Integer
        Dim dwNumRoutes As Integer
    End Structure

    'Creates TCP Stats Structure
    <StructLayoutAttribute(LayoutKind.Sequential)> _
    Friend Structure MIB_TCPSTATS
        ''' <summary>
        ''' Same positional rule as the IP record: 15 Integer fields read in this order, which
        ''' timerTCP_Tick maps one to one onto rows 0 to 14 of lvTCP.
        ''' </summary>
        Dim dwRtoAlgorithm As Integer
        Dim dwRtoMin As Integer
        Dim dwRtoMax As Integer
        Dim dwMaxConn As Integer
        Dim dwActiveOpens As Integer
        Dim dwPassiveOpens As Integer
        Dim dwAttemptFails As Integer
        Dim dwEstabResets As Integer
        Dim dwCurrEstab As Integer
        Dim dwInSegs As Integer
        Dim dwOutSegs As Integer
        Dim dwRetransSegs As Integer
        Dim dwInErrs As Integer
        Dim dwOutRsts As Integer
        Dim dwNumConns As Integer
    End Structure

    'Creates UDP Stats Structure
    <StructLayoutAttribute(LayoutKind.Sequential)> _
    Friend Structure MIB_UDPSTATS
        ''' <summary>
        ''' Five counters, shown in lvUDP rows 0 to 4 in this same order.
        ''' </summary>
        Dim dwInDatagrams As Integer
        Dim dwNoPorts As Integer
        Dim dwInErrors As Integer
        Dim dwOutDatagrams As Integer
        Dim dwNumAddrs As Integer
    End Structure

#End Region

#Region "Win32 API Calls"

    'IP Helper statistics functions: declared in modWinAPI

    'Should Receive Success from API Calls
    Private Const ERROR_SUCCESS As Integer = 0

    'ICMP Stats, uses both incoming and outgoing structures
    <StructLayoutAttribute(LayoutKind.Sequential)> _
    Friend Structure MIBICMPINFO
        ''' <summary>
        ''' The inbound block comes first and the outbound block second, each embedded by value, so
        ''' the record is 26 consecutive Integers; swapping these two fields would swap the In and
        ''' Out columns of lvICMP.
        ''' </summary>
        Dim icmpInStats As MIBICMPSTATS
        Dim icmpOutStats As MIBICMPSTATS
    End Structure
    <StructLayoutAttribute(LayoutKind.Sequential)> _
    Friend Structure MIBICMPSTATS
        ''' <summary>
        ''' Thirteen counters per direction; their order matches rows 0 to 12 of lvICMP, with the
        ''' inbound copy written to column 1 and the outbound copy to column 2.
        ''' </summary>
        Dim dwMsgs As Integer
        Dim dwErrors As Integer
        Dim dwDestUnreachs As Integer
        Dim dwTimeExcds As Integer
        Dim dwParmProbs As Integer
        Dim dwSrcQuenchs As Integer
        Dim dwRedirects As Integer
        Dim dwEchos As Integer
        Dim dwEchoReps As Integer
        Dim dwTimestamps As Integer
        Dim dwTimestampReps As Integer
        Dim dwAddrMasks As Integer
        Dim dwAddrMaskReps As Integer
    End Structure

#End Region

    '******************************
    '* Form Load
    '* ==========================
    '* Purpose:   Initializes the statistics lists
    '*  Inputs:    Just the Form
    '* Ouputs:    Valid Screens
    '* Calls:      None
    '******************************
    Private Sub frmNetStats_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'IP Stats
        With lvIP.Items
            ' Each row starts with the label in column 0 and an empty value cell in column 1, so
            ' SubItems(1) exists before timerIP_Tick writes to it. Rows are addressed by position,
            ' not by text: the Nth Add here becomes row N-1, which must line up with the Nth field
            ' of MIB_IPSTATS. Inserting a row in the middle without changing the tick handler
            ' would show every later value against the wrong label.
            .Add(New ListViewItem(New String() {"IP forwarding enabled or disabled", ""}))
            .Add(New ListViewItem(New String() {"Default time-to-live", ""}))
            .Add(New ListViewItem(New String() {"Datagrams received", ""}))
            .Add(New ListViewItem(New String() {"Received header errors", ""}))
            .Add(New ListViewItem(New String() {"Received address errors", ""}))
            .Add(New ListViewItem(New String() {"Datagrams forwarded", ""}))
            .Add(New ListViewItem(New String() {"Datagrams with unknown protocol", ""}))
            .Add(New ListViewItem(New String() {"Received datagrams discarded", ""}))
            .Add(New ListViewItem(New String() {"Received datagrams delivered", ""}))
            .Add(New ListViewItem(New String() {"Outgoing datagrams requested", ""}))
            .Add(New ListViewItem(New String() {"Outgoing datagrams discarded", ""}))
            .Add(New ListViewItem(New String() {"Sent datagrams discarded", ""}))
            .Add(New ListViewItem(New String() {"Datagrams for which no route", ""}))
            .Add(New ListViewItem(New String() {"Datagrams for which all frags didn't arrive", ""}))
            .Add(New ListViewItem(New String() {"Datagrams requiring reassembly", ""}))
            .Add(New ListViewItem(New String() {"Successful reassemblies", ""}))
            .Add(New ListViewItem(New String() {"Failed reassemblies", ""}))
            .Add(New ListViewItem(New String() {"Successful fragmentations", ""}))
            .Add(New ListViewItem(New String() {"Failed fragmentations", ""}))
            .Add(New ListViewItem(New String() {"Datagrams fragmented", ""}))
            .Add(New ListViewItem(New String() {"Number of interfaces on computer", ""}))
            .Add(New ListViewItem(New String() {"Number of IP addresses on computer", ""}))
            .Add(New ListViewItem(New String() {"Number of routes in routing table", ""}))
        End With

        'TCP Stats
        With lvTCP.Items
            ' 15 rows, indexes 0 to 14, matching the MIB_TCPSTATS field order used in
            ' timerTCP_Tick.
            .Add(New ListViewItem(New String() {"Timeout algorithm", ""}))
            .Add(New ListViewItem(New String() {"Minimum timeout", ""}))
            .Add(New ListViewItem(New String() {"Maximum timeout", ""}))
            .Add(New ListViewItem(New String() {"Maximum connections", ""}))
            .Add(New ListViewItem(New String() {"Active opens", ""}))
            .Add(New ListViewItem(New String() {"Passive opens", ""}))
            .Add(New ListViewItem(New String() {"Failed attempts", ""}))
            .Add(New ListViewItem(New String() {"Established connections reset", ""}))
            .Add(New ListViewItem(New String() {"Established connections", ""}))
            .Add(New ListViewItem(New String() {"Segments received", ""}))
            .Add(New ListViewItem(New String() {"Segments sent", ""}))
            .Add(New ListViewItem(New String() {"Segments retransmitted", ""}))
            .Add(New ListViewItem(New String() {"Incoming errors", ""}))
            .Add(New ListViewItem(New String() {"Outgoing resets", ""}))
            .Add(New ListViewItem(New String() {"Cumulative connections", ""}))
        End With

        'UDP Stats
        With lvUDP.Items
            ' 5 rows, indexes 0 to 4, matching the MIB_UDPSTATS field order used in timerUDP_Tick.
            .Add(New ListViewItem(New String() {"Received datagrams", ""}))
            .Add(New ListViewItem(New String() {"Datagrams for which no port", ""}))
            .Add(New ListViewItem(New String() {"Errors on received datagrams", ""}))
            .Add(New ListViewItem(New String() {"Sent datagrams", ""}))
            .Add(New ListViewItem(New String() {"Number of entries in UDP listener table", ""}))
        End With

        'ICMP Stats
        With lvICMP.Items
            ' These rows get two empty value cells instead of one, giving SubItems(1) for the
            ' inbound count and SubItems(2) for the outbound count; the ICMP copy handler also
            ' reads both.
            .Add(New ListViewItem(New String() {"Number of messages", "", ""}))
            .Add(New ListViewItem(New String() {"Number of errors", "", ""}))
            .Add(New ListViewItem(New String() {"Destination unreachable messages", "", ""}))
            .Add(New ListViewItem(New String() {"Time-to-live exceeded messages", "", ""}))
            .Add(New ListViewItem(New String() {"Parameter problem messages", "", ""}))
            .Add(New ListViewItem(New String() {"Source quench messages", "", ""}))
            .Add(New ListViewItem(New String() {"Redirection messages", "", ""}))
            .Add(New ListViewItem(New String() {"Echo requests", "", ""}))
            .Add(New ListViewItem(New String() {"Echo replies", "", ""}))
            .Add(New ListViewItem(New String() {"Timestamp requests", "", ""}))
            .Add(New ListViewItem(New String() {"Timestamp replies", "", ""}))
            .Add(New ListViewItem(New String() {"Address mask requests", "", ""}))
            .Add(New ListViewItem(New String() {"Address mask replies", "", ""}))
        End With

    End Sub

    '******************************
    '* Form Shown
    '* ==========================
    '* Purpose:   Update form once shown
    '*  Inputs:    Just the Form
    '* Ouputs:    None
    '* Calls:      The timer tick handlers
    '******************************
    Private Sub frmNetStats_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' Load runs before Shown, so the rows already exist when these handlers index into them.
        ' Calling the handlers directly with Nothing fills every tab at once instead of leaving
        ' blank cells until each timer's first interval ends; this works because no handler reads
        ' sender or e.
        timerIP_Tick(Nothing, Nothing)
        timerTCP_Tick(Nothing, Nothing)
        timerUDP_Tick(Nothing, Nothing)
        timerICMP_Tick(Nothing, Nothing)
    End Sub

    '******************************
    '* Close - Click
    '* ==========================
    '* Purpose:   Close button event
    '*  Inputs:    None
    '* Ouputs:    None
    '* Calls:      None
    '******************************
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    '******************************
    '* Timer IP Update - Tick
    '* ==========================
    '* Purpose:   Timer calls this function to update This tab
    '*  Inputs:    None
    '* Ouputs:    None
    '* Calls:      None
    '******************************
    Private Sub timerIP_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timerIP.Tick
        ' A fresh, zeroed structure is created on every tick and passed to the API, so nothing
        ' from a previous tick is reused.
        Dim ret As Integer
        Dim MIBStats As New MIB_IPSTATS

        'Call the API
        ret = GetIpStatistics(MIBStats)
        ' On any nonzero return the list is left untouched, so the tab keeps the last good values,
        ' or the empty cells from Load if no call has yet succeeded.
        If ret = ERROR_SUCCESS Then
            With lvIP.Items
                ' The format "###,##0" groups digits with the current culture's separator and
                ' forces at least one digit: 1234567 shows as 1,234,567 in an English culture, and
                ' 0 shows as 0 rather than an empty string. Each row index here must equal that
                ' counter's position in Load.
                .Item(0).SubItems(1).Text = MIBStats.dwForwarding.ToString("###,##0")
                .Item(1).SubItems(1).Text = MIBStats.dwDefaultTTL.ToString("###,##0")
                .Item(2).SubItems(1).Text = MIBStats.dwInReceives.ToString("###,##0")
                .Item(3).SubItems(1).Text = MIBStats.dwInHdrErrors.ToString("###,##0")
                .Item(4).SubItems(1).Text = MIBStats.dwInAddrErrors.ToString("###,##0")
                .Item(5).SubItems(1).Text = MIBStats.dwForwDatagrams.ToString("###,##0")
                .Item(6).SubItems(1).Text = MIBStats.dwInUnknownProtos.ToString("###,##0")
                .Item(7).SubItems(1).Text = MIBStats.dwInDiscards.ToString("###,##0")
                .Item(8).SubItems(1).Text = MIBStats.dwInDelivers.ToString("###,##0")
                .Item(9).SubItems(1).Text = MIBStats.dwOutRequests.ToString("###,##0")
                .Item(10).SubItems(1).Text = MIBStats.dwRoutingDiscards.ToString("###,##0")
                .Item(11).SubItems(1).Text = MIBStats.dwOutDiscards.ToString("###,##0")
                .Item(12).SubItems(1).Text = MIBStats.dwOutNoRoutes.ToString("###,##0")
                .Item(13).SubItems(1).Text = MIBStats.dwReasmTimeout.ToString("###,##0")
                .Item(14).SubItems(1).Text = MIBStats.dwReasmReqds.ToString("###,##0")
                .Item(15).SubItems(1).Text = MIBStats.dwReasmOks.ToString("###,##0")
                .Item(16).SubItems(1).Text = MIBStats.dwReasmFails.ToString("###,##0")
                .Item(17).SubItems(1).Text = MIBStats.dwFragOks.ToString("###,##0")
                .Item(18).SubItems(1).Text = MIBStats.dwFragFails.ToString("###,##0")
                .Item(19).SubItems(1).Text = MIBStats.dwFragCreates.ToString("###,##0")
                .Item(20).SubItems(1).Text = MIBStats.dwNumIf.ToString("###,##0")
                .Item(21).SubItems(1).Text = MIBStats.dwNumAddr.ToString("###,##0")
                .Item(22).SubItems(1).Text = MIBStats.dwNumRoutes.ToString("###,##0")
            End With
        End If
    End Sub

    '******************************
    '* Timer TCP Update - Tick
    '* ==========================
    '* Purpose:   Timer calls this function to update This tab
    '*  Inputs:    None
    '* Ouputs:    None
    '* Calls:      None
    '******************************
    Private Sub timerTCP_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timerTCP.Tick
        Dim ret As Integer
        ' Only the return code decides whether the fields of this structure reach the screen.
        Dim MIBStats As New MIB_TCPSTATS


        'Call the API
        ret = GetTcpStatistics(MIBStats)
        If ret = ERROR_SUCCESS Then
            With lvTCP.Items
                ' Same pattern as the IP tab: rows 0 to 14 take the fields in declaration order,
                ' and a failed call leaves the previous text in place.
                .Item(0).SubItems(1).Text = MIBStats.dwRtoAlgorithm.ToString("###,##0")
                .Item(1).SubItems(1).Text = MIBStats.dwRtoMin.ToString("###,##0")
                .Item(2).SubItems(1).Text = MIBStats.dwRtoMax.ToString("###,##0")
                .Item(3).SubItems(1).Text = MIBStats.dwMaxConn.ToString("###,##0")
                .Item(4).SubItems(1).Text = MIBStats.dwActiveOpens.ToString("###,##0")
                .Item(5).SubItems(1).Text = MIBStats.dwPassiveOpens.ToString("###,##0")
                .Item(6).SubItems(1).Text = MIBStats.dwAttemptFails.ToString("###,##0")
                .Item(7).SubItems(1).Text = MIBStats.dwEstabResets.ToString("###,##0")
                .Item(8).SubItems(1).Text = MIBStats.dwCurrEstab.ToString("###,##0")
                .Item(9).SubItems(1).Text = MIBStats.dwInSegs.ToString("###,##0")
                .Item(10).SubItems(1).Text = MIBStats.dwOutSegs.ToString("###,##0")
                .Item(11).SubItems(1).Text = MIBStats.dwRetransSegs.ToString("###,##0")
                .Item(12).SubItems(1).Text = MIBStats.dwInErrs.ToString("###,##0")
                .Item(13).SubItems(1).Text = MIBStats.dwOutRsts.ToString("###,##0")
                .Item(14).SubItems(1).Text = MIBStats.dwNumConns.ToString("###,##0")
            End With
        End If
    End Sub

    '******************************
    '* Timer UDP Update - Tick
    '* ==========================
    '* Purpose:   Timer calls this function to update This tab
    '*  Inputs:    None
    '* Ouputs:    None
    '* Calls:      None
    '******************************
    Private Sub timerUDP_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timerUDP.Tick
        Dim ret As Integer
        Dim MIBStats As New MIB_UDPSTATS

        'Call the API
        ret = GetUdpStatistics(MIBStats)
        If ret = ERROR_SUCCESS Then
            With lvUDP.Items
                ' Rows 0 to 4 follow MIB_UDPSTATS order, so dwNumAddrs lands on the listener table
                ' row.
                .Item(0).SubItems(1).Text = MIBStats.dwInDatagrams.ToString("###,##0")
                .Item(1).SubItems(1).Text = MIBStats.dwNoPorts.ToString("###,##0")
                .Item(2).SubItems(1).Text = MIBStats.dwInErrors.ToString("###,##0")
                .Item(3).SubItems(1).Text = MIBStats.dwOutDatagrams.ToString("###,##0")
                .Item(4).SubItems(1).Text = MIBStats.dwNumAddrs.ToString("###,##0")
            End With
        End If
    End Sub

    '******************************
    '* Timer ICMP Update - Tick
    '* ==========================
    '* Purpose:   Timer calls this function to update This tab
    '*  Inputs:    None
    '* Ouputs:    None
    '* Calls:      None
    '******************************
    Private Sub timerICMP_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timerICMP.Tick
        Dim ret As Integer
        ' One structure carries both directions, so a single call refreshes both value columns.
        Dim MIBInOut As New MIBICMPINFO

        'Call the API
        ret = GetIcmpStatistics(MIBInOut)
        ' Because both directions come from one call, the In and Out columns always show the same
        ' snapshot; if the call fails, neither column changes.
        If ret = ERROR_SUCCESS Then
            With lvICMP.Items
                'AND ONTO THE INBOUND
                .Item(0).SubItems(1).Text = MIBInOut.icmpInStats.dwMsgs.ToString("###,##0")
                ' Inbound values fill column 1 and outbound values fill column 2 of the same row,
                ' so row 7 shows echo requests received beside echo requests sent.
                .Item(1).SubItems(1).Text = MIBInOut.icmpInStats.dwErrors.ToString("###,##0")
                .Item(2).SubItems(1).Text = MIBInOut.icmpInStats.dwDestUnreachs.ToString("###,##0")
                .Item(3).SubItems(1).Text = MIBInOut.icmpInStats.dwTimeExcds.ToString("###,##0")
                .Item(4).SubItems(1).Text = MIBInOut.icmpInStats.dwParmProbs.ToString("###,##0")
                .Item(5).SubItems(1).Text = MIBInOut.icmpInStats.dwSrcQuenchs.ToString("###,##0")
                .Item(6).SubItems(1).Text = MIBInOut.icmpInStats.dwRedirects.ToString("###,##0")
                .Item(7).SubItems(1).Text = MIBInOut.icmpInStats.dwEchos.ToString("###,##0")
                .Item(8).SubItems(1).Text = MIBInOut.icmpInStats.dwEchoReps.ToString("###,##0")
                .Item(9).SubItems(1).Text = MIBInOut.icmpInStats.dwTimestamps.ToString("###,##0")
                .Item(10).SubItems(1).Text = MIBInOut.icmpInStats.dwTimestampReps.ToString("###,##0")
                .Item(11).SubItems(1).Text = MIBInOut.icmpInStats.dwAddrMasks.ToString("###,##0")
                .Item(12).SubItems(1).Text = MIBInOut.icmpInStats.dwAddrMaskReps.ToString("###,##0")
                'AND ONTO THE OUTBOUND
                .Item(0).SubItems(2).Text = MIBInOut.icmpOutStats.dwMsgs.ToString("###,##0")
                ' Outbound values use SubItems(2), which exists only because Load created each
                ' ICMP row with three cells.
                .Item(1).SubItems(2).Text = MIBInOut.icmpOutStats.dwErrors.ToString("###,##0")
                .Item(2).SubItems(2).Text = MIBInOut.icmpOutStats.dwDestUnreachs.ToString("###,##0")
                .Item(3).SubItems(2).Text = MIBInOut.icmpOutStats.dwTimeExcds.ToString("###,##0")
                .Item(4).SubItems(2).Text = MIBInOut.icmpOutStats.dwParmProbs.ToString("###,##0")
                .Item(5).SubItems(2).Text = MIBInOut.icmpOutStats.dwSrcQuenchs.ToString("###,##0")
                .Item(6).SubItems(2).Text = MIBInOut.icmpOutStats.dwRedirects.ToString("###,##0")
                .Item(7).SubItems(2).Text = MIBInOut.icmpOutStats.dwEchos.ToString("###,##0")
                .Item(8).SubItems(2).Text = MIBInOut.icmpOutStats.dwEchoReps.ToString("###,##0")
                .Item(9).SubItems(2).Text = MIBInOut.icmpOutStats.dwTimestamps.ToString("###,##0")
                .Item(10).SubItems(2).Text = MIBInOut.icmpOutStats.dwTimestampReps.ToString("###,##0")
                .Item(11).SubItems(2).Text = MIBInOut.icmpOutStats.dwAddrMasks.ToString("###,##0")
                .Item(12).SubItems(2).Text = MIBInOut.icmpOutStats.dwAddrMaskReps.ToString("###,##0")
            End With
        End If
    End Sub

    '******************************
    '* Copy IP tab contents
    '* ==========================
    '* Purpose:   This sub will copy all info from the IP Tab
    '*              into the clipboard
    '*  Inputs:    None
    '* Ouputs:    None
    '******************************
    Private Sub mnuCopy_IP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCopy_IP.Click
        ' Any exception inside the block, including a failure to open the clipboard, is caught and
        ' discarded, so the click then does nothing visible.
        Try
            Dim sBuffer As String = ""
            Dim i As Integer
            'Copy all lines into the buffer
            For i = 0 To lvIP.Items.Count - 1
                ' Each row becomes label, tab, value, CRLF; for example, a row labelled "Default
                ' time-to-live" holding 128 yields "Default time-to-live" & vbTab & "128" &
                ' vbCrLf. The text copied is what is on screen at that moment, already formatted
                ' with grouping separators.
                sBuffer &= lvIP.Items(i).Text & vbTab & lvIP.Items(i).SubItems(1).Text & vbCrLf
            Next
            'Copy the buffer to the clipboard
            Clipboard.SetText(sBuffer, TextDataFormat.Text)
        Catch
        End Try
    End Sub

    '******************************
    '* Copy TCP tab contents
    '* ==========================
    '* Purpose:   This sub will copy all info from the TCP Tab
    '*              into the clipboard
    '*  Inputs:    None
    '* Ouputs:    None
    '******************************
    Private Sub mnuCopy_TCP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCopy_TCP.Click
        Try
            Dim sBuffer As String = ""
            Dim i As Integer
            'Copy all lines into the buffer
            For i = 0 To lvTCP.Items.Count - 1
                ' Same format as the IP copy, covering all 15 TCP rows; reading SubItems(1) relies
                ' on every row having been created with a value cell.
                sBuffer &= lvTCP.Items(i).Text & vbTab & lvTCP.Items(i).SubItems(1).Text & vbCrLf
            Next
            'Copy the buffer to the clipboard
            Clipboard.SetText(sBuffer, TextDataFormat.Text)
        Catch
        End Try
    End Sub

    '******************************
    '* Copy UDP tab contents
    '* ==========================
    '* Purpose:   This sub will copy all info from the UDP Tab
    '*              into the clipboard
    '*  Inputs:    None
    '* Ouputs:    None
    '******************************
    Private Sub mnuCopy_UDP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCopy_UDP.Click
        Try
            Dim sBuffer As String = ""
            Dim i As Integer
            'Copy all lines into the buffer
            For i = 0 To lvUDP.Items.Count - 1
                ' Copies the five UDP rows in the same label, tab, value, line-break form.
                sBuffer &= lvUDP.Items(i).Text & vbTab & lvUDP.Items(i).SubItems(1).Text & vbCrLf
            Next
            'Copy the buffer to the clipboard
            Clipboard.SetText(sBuffer, TextDataFormat.Text)
        Catch
        End Try
    End Sub

    '******************************
    '* Copy ICMP tab contents
    '* ==========================
    '* Purpose:   This sub will copy all info from the ICMP Tab
    '*              into the clipboard
    '*  Inputs:    None
    '* Ouputs:    None
    '******************************
    Private Sub mnuCopy_ICMP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCopy_ICMP.Click
        Try
            Dim sBuffer As String = ""
            Dim i As Integer
            'Copy all lines into the buffer
            For i = 0 To lvICMP.Items.Count - 1
                ' ICMP rows carry three cells, so each line has two tabs: label, inbound count,
                ' outbound count.
                sBuffer &= lvICMP.Items(i).Text & vbTab & lvICMP.Items(i).SubItems(1).Text & vbTab & lvICMP.Items(i).SubItems(2).Text & vbCrLf
            Next
            'Copy the buffer to the clipboard
            Clipboard.SetText(sBuffer, TextDataFormat.Text)
        Catch
        End Try
    End Sub

End Class
