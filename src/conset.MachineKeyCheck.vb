Imports System.Data.SqlClient
Imports System.Management
Imports C1.Win.C1FlexGrid
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common
Partial Module conset
    ''' <summary>
    ''' Decides whether the current machine may run for the company code in strstr. It takes the
    ''' trimmed value of SKPer.RetComP and asks WMI for the first base board serial, the first
    ''' processor ID and the first BIOS serial. It joins these into one key string and compares it
    ''' for exact equality with the hard-coded entries listed under that code; any equal entry makes
    ''' the result True. The module fields SKCompID and MB_serial serve as working storage and are
    ''' overwritten, so other code reading them sees the values from the latest call. Every call
    ''' repeats all three WMI queries, and nothing is cached between calls.
    ''' </summary>
    Public Function RetCompany(ByVal strstr As String) As Boolean
        ' The default is to deny. Any path that finds no match, including an unknown company code,
        ' returns False.
        RetCompany = False
        ' SKCompID is overwritten on each call. After the function returns, it holds this
        ' machine's full key whether or not it matched, and MB_serial holds the hardware part
        ' alone.
        SKCompID = Trim(SKPer.RetComP)
        ' The same counter serves all three queries. It is reset before each one so that the
        ' first-object rule applies to each query on its own.
        Dim i As Integer = 0
        ' MB_serial is built with +=, so it must be cleared here. Otherwise a second call would
        ' append this machine's parts to the previous result.
        MB_serial = ""
        i = 0
        ' The queries run board, then processor, then BIOS. This order fixes where each part sits
        ' in the key and must match how the listed entries were built.
        Dim query1 As String = "select * from Win32_BaseBoard"
        ' The searcher is given only a query string, so it uses the default scope: the root\cimv2
        ' namespace on the local machine. The key therefore describes the machine the code is
        ' running on, not a remote one.
        Dim searcher1 As New Management.ManagementObjectSearcher(query1)
        ' Get() yields ManagementBaseObject instances, and indexing one by property name returns
        ' that property's value as an Object, which is what the loop body relies on.
        Dim info1 As ManagementBaseObject
        ' If the query returns no objects, nothing is appended and the key is shorter. Such a key
        ' can only match an entry built without that part. Errors from Get() are not caught here,
        ' so they reach the caller.
        For Each info1 In searcher1.Get()
            ' Only the first object the query returns is used. Later ones are counted but ignored.
            ' On a machine with several processors, the ID of whichever one WMI lists first goes
            ' into the key.
            If i = 0 Then
                ' The indexed value is an Object that VB converts to String for Trim. If WMI
                ' reports the property as null it comes back as Nothing, and Trim turns that into
                ' an empty string. The board part is then simply absent from the key instead of
                ' raising an error.
                MB_serial += Trim(info1("SerialNumber"))
            End If
            ' i counts every object returned, but only its zero value is ever tested. The count
            ' itself is not used after the loop.
            i += 1
        Next
        ' Reset so that the first processor is taken even though the board loop left i above zero.
        i = 0
        ' "select *" fetches every property of each processor object, but only ProcessorId is
        ' read. No other processor property can change the result.
        Dim query2 As String = "select * from Win32_Processor"
        Dim searcher2 As New Management.ManagementObjectSearcher(query2)
        Dim info2 As ManagementBaseObject
        ' Get() runs the query and returns a collection that this loop enumerates. With several
        ' processors, each one passes through the loop, but the i = 0 guard keeps all but the
        ' first out of the key.
        For Each info2 In searcher2.Get()
            ' The guard tests i before it is incremented, so the object used is the first one
            ' enumerated, in whatever order WMI returns them.
            If i = 0 Then
                ' The processor ID follows the board serial directly, so the boundary between the
                ' two cannot be recovered from the key.
                MB_serial += Trim(info2("ProcessorId"))
            End If
            ' Incremented after the guard, so on the next pass the guard is already False and the
            ' key is not extended again.
            i += 1
        Next
        ' Reset so that the first BIOS object is taken even though the processor loop left i above
        ' zero.
        i = 0
        ' The BIOS serial is used exactly as the firmware reports it, with no change of letter
        ' case and no check for generic text. Two machines whose firmware reports the same text in
        ' different case produce different keys.
        Dim query3 As String = "select * from Win32_BIOS"
        Dim searcher3 As New Management.ManagementObjectSearcher(query3)
        Dim info3 As ManagementBaseObject
        ' Same single-object pattern as the two loops above: only the first BIOS object adds to
        ' MB_serial, and a query with no results adds nothing.
        For Each info3 In searcher3.Get()
            If i = 0 Then
                ' The BIOS serial is the last part of the key. Nothing follows it before the
                ' comparison.
                MB_serial += Trim(info3("SerialNumber"))
            End If
            i += 1
        Next
        ' The key is the company ID followed by the board serial, the processor ID and the BIOS
        ' serial, joined with no separator. For example, company ID "123", board "AB1", processor
        ' "CPU9" and BIOS "XY" give "123AB1CPU9XY". Changing the order of the parts, or adding a
        ' separator, changes every key, and none of the listed entries would then match. Only the
        ' outer ends are trimmed, so spaces inside a part stay in the key.
        SKCompID = SKCompID & Trim(MB_serial)
        ' strstr picks which company's list is checked. A code with no Case here matches nothing,
        ' and the function returns False. strstr is compared exactly as passed, with no Trim, so
        ' any padding makes it miss every Case.
        Select Case strstr
            ' The WMI queries above run before strstr is examined, so even an unknown code costs
            ' three queries. A strstr of Nothing compares like an empty string in a VB Select
            ' Case, matches no Case and gives False.
            Case "ANNA0"
                ' An entry grants access only when it equals the whole trimmed key, including the
                ' company ID prefix. An entry counts only for the Case it sits under, so a machine
                ' allowed for several codes needs a line in each list. The order of the ElseIf
                ' branches does not change the result, since every match only sets True.
                If Trim(SKCompID) = "1450241520200873161501083178BFBFF00860F01System Serial Number" Then
                    ' Assigning to the function name sets the return value without leaving the
                    ' function. Control falls through to End Select and End Function, and no later
                    ' path sets False, so one match is enough for True.
                    RetCompany = True
                ElseIf Trim(SKCompID) = "-368619440PFFYQE21W9QB6QBFEBFBFF000306D4CND54872JB" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "1310407696N/ABFEBFBFF000306A927554961-7001832" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "647269993BQRL350002JKBFEBFBFF000306C3" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "1521142225BFEBFBFF00010676IN1824004Y" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "-898771345BFEBFBFF000206D7SGH316SJN1" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "-466228630BQRL3500026RBFEBFBFF000306C3" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "-688951844To be filled by O.E.M.BFEBFBFF000306A9To be filled by O.E.M." Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "-1137690318BFEBFBFF0001067AOEM" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "-868880367To be filled by O.E.M.BFEBFBFF000306C3To be filled by O.E.M." Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "-1496672993To be filled by O.E.M.BFEBFBFF0001067ATo Be Filled By O.E.M." Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "-292888739PGNELM31T917F0BFEBFBFF000806E9CND73363B3" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "-192168292BQRL350002JKBFEBFBFF000306C3" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "-1636200552220808073803131BFEBFBFF000A0653System Serial Number" Then
                    RetCompany = True
                End If
            ' Several entries appear under more than one Case. Removing a line affects only the
            ' company it sits under; the same key under other codes still grants access there.
            Case "KPAYR"
                ' This list holds five entries. The first three are the same three entries that
                ' open the ANNA0 list, so a machine on one of those lines passes for both codes.
                If Trim(SKCompID) = "1450241520200873161501083178BFBFF00860F01System Serial Number" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "-368619440PFFYQE21W9QB6QBFEBFBFF000306D4CND54872JB" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "1310407696N/ABFEBFBFF000306A927554961-7001832" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "-867668535GEBF41901B5EBFEBFBFF000306A9" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "1715430728BV79NP1858BFEBFBFF000506E3CN7739005W" Then
                    RetCompany = True
                End If
            ' This list has the same three opening entries as ANNA0 and KPAYR, followed by seven
            ' entries of its own. A machine listed only here is refused for every other code.
            Case "SRR09"
                If Trim(SKCompID) = "1450241520200873161501083178BFBFF00860F01System Serial Number" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "-368619440PFFYQE21W9QB6QBFEBFBFF000306D4CND54872JB" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "1310407696N/ABFEBFBFF000306A927554961-7001832" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "585528182150749643900258BFEBFBFF000306C3System Serial Number" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "59714140728568001852BFEBFBFF000306C3System Serial Number" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "315322BTWW24700J2QBFEBFBFF000306A9" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "-430048655To be filled by O.E.M.BFEBFBFF000306C3To be filled by O.E.M." Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "184604To be filled by O.E.M.BFEBFBFF000306C3To be filled by O.E.M." Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "308509Z4Y61W70141236857000114BFEBFBFF000306C3System Serial Number" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "47369435720202020202020202020312051344d3158355347BTWW34200K3KBFEBFBFF000306A9" Then
                    RetCompany = True
                End If
            ' The three shared opening entries appear here in a different order. Since only
            ' equality matters, this list accepts the same machines for those lines as the lists
            ' that order them differently.
            Case "SRR99"
                If Trim(SKCompID) = "1450241520200873161501083178BFBFF00860F01System Serial Number" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "1310407696N/ABFEBFBFF000306A927554961-7001832" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "-368619440PFFYQE21W9QB6QBFEBFBFF000306D4CND54872JB" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "-1629574047Default stringBFEBFBFF000906E9Default string" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "-1366519540170911807408086BFEBFBFF000506E3System Serial Number" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "1784157641141236857000114BFEBFBFF000306C3System Serial Number" Then
                    RetCompany = True
                End If
            ' For example, a machine whose key is 1143997016BFEBFBFF000906EA passes for SRR34. The
            ' same entry also sits under SRRM0 and SRRD2, so it passes there too, but SRR54 does
            ' not list it, so a call with "SRR54" returns False for that machine.
            Case "SRR34"
                If Trim(SKCompID) = "1450241520200873161501083178BFBFF00860F01System Serial Number" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "-368619440PFFYQE21W9QB6QBFEBFBFF000306D4CND54872JB" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "1310407696N/ABFEBFBFF000306A927554961-7001832" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "1143997016BFEBFBFF000906EA" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "1924452915MP1VR10ABFEBFBFF000806ECMP1VR10A" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "-1196305432BFEBFBFF000806EBMP1TTDW9" Then
                    RetCompany = True
                End If
            ' This list and the SRRD2 list below start with the same entries in the same order. An
            ' entry added to or removed from one of them does not change the other.
            Case "SRRM0"
                If Trim(SKCompID) = "1450241520200873161501083178BFBFF00860F01System Serial Number" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "1310407696N/ABFEBFBFF000306A927554979-7003262" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "-368619440PFFYQE21W9QB6QBFEBFBFF000306D4CND54872JB" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "1310407696N/ABFEBFBFF000306A927554961-7001832" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "1827243155BQB28280007BBFEBFBFF000006FB" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "17161204620123456789BFEBFBFF0001067A0123456789ABCDEF" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "381345433/BR9J9R2/CNPE10085904YM/BFEBFBFF000906E9BR9J9R2" Then
                    ' This entry and the next one have the same text after different leading
                    ' digits. Since the leading part of the key comes from SKPer.RetComP, one
                    ' piece of hardware that yields different leading values needs a separate line
                    ' for each.
                    RetCompany = True
                ElseIf Trim(SKCompID) = "1923755057/BR9J9R2/CNPE10085904YM/BFEBFBFF000906E9BR9J9R2" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "1143997016BFEBFBFF000906EA" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "212401976/BR9H9R2/CNPE10085903WR/BFEBFBFF000906E9BR9H9R2" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "1073806782/32Y08Q2/CNPE10087A0BNV/BFEBFBFF000906E932Y08Q2" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "1923755057/BR9J9R2/CNPE10085904YM/BFEBFBFF000906E9BR9J9R2" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "1258062142PGUUB0A8JAV06FBFEBFBFF000706A18CC8210TWR" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "-692661127170909876601121BFEBFBFF000506E3System Serial Number" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "616827991PWGQD0PLM8506E00660F01178BFBFF7CE731P0X2" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "-364347142180426379300214BFEBFBFF000906E9System Serial Number" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "687006337MP1F2YWHBFEBFBFF000806EAMP1F2YWH" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "-469613448/5SBFZL2/cnws20082700e8/BFEBFBFF000906E95SBFZL2" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "-629325373MP1F2YQYBFEBFBFF000806EAMP1F2YQY" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "-54221913.23W85C2.CN762066BB0028.BFEBFBFF000406E323W85C2" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "-219870790PHQERB3MYBB6DXBFEBFBFF000806E9CND837136R" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "-1200602003160882577602624BFEBFBFF000306C3System Serial Number" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "920539702N/ABFEBFBFF0002065527527975-7001795" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "-98570686/BRF89R2/CNPE10085C04BG/BFEBFBFF000906E9BRF89R2" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "19264491750123456789BFEBFBFF0001067A0123456789ABCDEF" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "140603569PWGQD0PLM8506E00660F01178BFBFF7CE731P0X2" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "-1205891163BTEN32000EZ5BFEBFBFF000306A9" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "1915212403MP1TKYKABFEBFBFF000806ECMP1TKYKA" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "-1428761044MP1TTFT4BFEBFBFF000806ECMP1TTFT4" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "982589701MP1TKYJMBFEBFBFF000806ECMP1TKYJM" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "-1634016071MP1TKW7TBFEBFBFF000806ECMP1TKW7T" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "-1439510251MP1TL35VBFEBFBFF000806ECMP1TL35V" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "-1196305432MP1TTDW9BFEBFBFF000806ECMP1TTDW9" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "-254511439MP1TKW6KBFEBFBFF000806ECMP1TKW6K" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "1924452915MP1VR10ABFEBFBFF000806ECMP1VR10A" Then
                    RetCompany = True
                End If
            ' This list repeats the SRRM0 entries in the same order and then continues with
            ' further entries. A machine on one of the added lines passes for SRRD2 but is refused
            ' for SRRM0.
            Case "SRRD2"
                If Trim(SKCompID) = "1450241520200873161501083178BFBFF00860F01System Serial Number" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "1310407696N/ABFEBFBFF000306A927554979-7003262" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "-368619440PFFYQE21W9QB6QBFEBFBFF000306D4CND54872JB" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "1310407696N/ABFEBFBFF000306A927554961-7001832" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "1827243155BQB28280007BBFEBFBFF000006FB" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "17161204620123456789BFEBFBFF0001067A0123456789ABCDEF" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "381345433/BR9J9R2/CNPE10085904YM/BFEBFBFF000906E9BR9J9R2" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "1923755057/BR9J9R2/CNPE10085904YM/BFEBFBFF000906E9BR9J9R2" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "1143997016BFEBFBFF000906EA" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "212401976/BR9H9R2/CNPE10085903WR/BFEBFBFF000906E9BR9H9R2" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "1073806782/32Y08Q2/CNPE10087A0BNV/BFEBFBFF000906E932Y08Q2" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "1923755057/BR9J9R2/CNPE10085904YM/BFEBFBFF000906E9BR9J9R2" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "1258062142PGUUB0A8JAV06FBFEBFBFF000706A18CC8210TWR" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "-692661127170909876601121BFEBFBFF000506E3System Serial Number" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "616827991PWGQD0PLM8506E00660F01178BFBFF7CE731P0X2" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "-364347142180426379300214BFEBFBFF000906E9System Serial Number" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "687006337MP1F2YWHBFEBFBFF000806EAMP1F2YWH" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "-469613448/5SBFZL2/cnws20082700e8/BFEBFBFF000906E95SBFZL2" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "-629325373MP1F2YQYBFEBFBFF000806EAMP1F2YQY" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "-54221913.23W85C2.CN762066BB0028.BFEBFBFF000406E323W85C2" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "-219870790PHQERB3MYBB6DXBFEBFBFF000806E9CND837136R" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "-1200602003160882577602624BFEBFBFF000306C3System Serial Number" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "920539702N/ABFEBFBFF0002065527527975-7001795" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "-98570686/BRF89R2/CNPE10085C04BG/BFEBFBFF000906E9BRF89R2" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "19264491750123456789BFEBFBFF0001067A0123456789ABCDEF" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "140603569PWGQD0PLM8506E00660F01178BFBFF7CE731P0X2" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "-1205891163BTEN32000EZ5BFEBFBFF000306A9" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "1915212403MP1TKYKABFEBFBFF000806ECMP1TKYKA" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "-1428761044MP1TTFT4BFEBFBFF000806ECMP1TTFT4" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "982589701MP1TKYJMBFEBFBFF000806ECMP1TKYJM" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "-1634016071MP1TKW7TBFEBFBFF000806ECMP1TKW7T" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "-1439510251MP1TL35VBFEBFBFF000806ECMP1TL35V" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "-1196305432MP1TTDW9BFEBFBFF000806ECMP1TTDW9" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "-254511439MP1TKW6KBFEBFBFF000806ECMP1TKW6K" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "1924452915MP1VR10ABFEBFBFF000806ECMP1VR10A" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "1007280969221214136201623BFEBFBFF000A0653System Serial Number" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "1854070121220707333600208BFEBFBFF000A0653System Serial Number" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "1854070121220707333600208BFEBFBFF000A0653System Serial Number" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "-164452165230114452100051BFEBFBFF000A0653System Serial Number" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "742331181230114452100163BFEBFBFF000A0653System Serial Number" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "1752899036221214136200012BFEBFBFF000A0653System Serial Number" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "1289899165221112961200248BFEBFBFF000A0653System Serial Number" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "1512322319221214136201816BFEBFBFF000A0653System Serial Number" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "-1260144357221213583300626BFEBFBFF000A0653System Serial Number" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "1983332112230114452100126BFEBFBFF000A0653System Serial Number" Then
                    RetCompany = True
                End If
            ' Only two entries here are specific to this code; the other three are the shared
            ' opening entries. A machine on either of those two lines passes only when strstr is
            ' exactly "SRRA2".
            Case "SRRA2"
                If Trim(SKCompID) = "1450241520200873161501083178BFBFF00860F01System Serial Number" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "-368619440PFFYQE21W9QB6QBFEBFBFF000306D4CND54872JB" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "1310407696N/ABFEBFBFF000306A927554961-7001832" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "-1602330603Default stringBFEBFBFF000906E9Default string" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "-500802594BTWW3160122FBFEBFBFF000306A9" Then
                    RetCompany = True
                End If
            ' The shortest of the lists: the three shared opening entries plus one entry found
            ' under no other code shown here.
            Case "SRR76"
                If Trim(SKCompID) = "1450241520200873161501083178BFBFF00860F01System Serial Number" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "-368619440PFFYQE21W9QB6QBFEBFBFF000306D4CND54872JB" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "1310407696N/ABFEBFBFF000306A927554961-7001832" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "-1495688650BTEN32000EGABFEBFBFF000306A9" Then
                    RetCompany = True
                End If
            ' Besides the shared opening entries, this list holds three entries of its own. In two
            ' of them, the text that follows the leading digits is shorter than in most entries,
            ' which is consistent with a key where one or more WMI parts came back empty.
            Case "SRR50"
                If Trim(SKCompID) = "1450241520200873161501083178BFBFF00860F01System Serial Number" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "-368619440PFFYQE21W9QB6QBFEBFBFF000306D4CND54872JB" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "1310407696N/ABFEBFBFF000306A927554961-7001832" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "817186071GEHO22000EDHBFEBFBFF000206A7" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "307149171BFEBFBFF000506C9YJ000VVQ" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "-396376758BFEBFBFF000906EBPG01W680" Then
                    RetCompany = True
                End If
            ' This list carries only two of the three entries that open most other lists. A
            ' machine whose key is the -368619440 entry is accepted for many codes but refused for
            ' SRR54.
            Case "SRR54"
                If Trim(SKCompID) = "1450241520200873161501083178BFBFF00860F01System Serial Number" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "1310407696N/ABFEBFBFF000306A927554961-7001832" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "-1703263841BTWW33800HEABFEBFBFF000306A9" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "851451BFEBFBFF00000F47" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "1217485953E80-31019100823BFEBFBFF000306A9To Be Filled By O.E.M." Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "-267359836MT7017134321217BFEBFBFF0001067ASystem Serial Number" Then
                    RetCompany = True
                End If
            ' Apart from the shared opening entries, a single entry grants access under this code.
            ' Removing that line would leave only the machines that the shared lines admit.
            Case "SRR55"
                If Trim(SKCompID) = "1450241520200873161501083178BFBFF00860F01System Serial Number" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "-368619440PFFYQE21W9QB6QBFEBFBFF000306D4CND54872JB" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "1310407696N/ABFEBFBFF000306A927554961-7001832" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "-792441242M80-4A014300420BFEBFBFF000306C3To Be Filled By O.E.M." Then
                    RetCompany = True
                End If
            ' Three entries here end with the same text after different leading digits. The same
            ' hardware is therefore accepted under three leading values, and a fourth value
            ' reported by SKPer.RetComP would match none of them.
            Case "SRR74"
                If Trim(SKCompID) = "1450241520200873161501083178BFBFF00860F01System Serial Number" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "-368619440PFFYQE21W9QB6QBFEBFBFF000306D4CND54872JB" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "1310407696N/ABFEBFBFF000306A927554961-7001832" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "336559860PJHUQ0A8JEH8EGBFEBFBFF000A06538CC0472FJ7" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "344806859/1MBXGY2/CNPE1008A40188/BFEBFBFF000906EA1MBXGY2" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "474739415/1MBXGY2/CNPE1008A40188/BFEBFBFF000906EA1MBXGY2" Then
                    RetCompany = True
                ElseIf Trim(SKCompID) = "-1566995397/1MBXGY2/CNPE1008A40188/BFEBFBFF000906EA1MBXGY2" Then
                    RetCompany = True
                End If
        End Select
    End Function
End Module
