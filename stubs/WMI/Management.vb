' Stands in for System.Management (WMI), which throws NotImplementedException on Mono: answers the Win32_BaseBoard,
' Win32_Processor and Win32_BIOS queries RetCompany makes from this machine (/sys/class/dmi/id, /proc/cpuinfo).
Namespace Global.System.Management
    Public Class ManagementObjectSearcher
        Private ReadOnly Query As String
        Public Sub New(ByVal queryString As String)
            Query = queryString
        End Sub
        ' "select * from Win32_X": one object for the board, the processor, the BIOS; none for other classes.
        Public Function [Get]() As ManagementObjectCollection
            Dim Found As New Collections.Generic.List(Of ManagementBaseObject)
            ' Only the words after the last " FROM " are matched, so a WHERE clause or any other
            ' class gives an empty collection, where System.Management runs the WQL query through
            ' WMI and filters its results.
            Select Case UCase(Trim(Mid(Query, InStrRev(UCase(Query), " FROM ") + 6)))
                Case "WIN32_BASEBOARD" : Found.Add(New ManagementBaseObject("SerialNumber", Dmi("board_serial")))
                Case "WIN32_PROCESSOR" : Found.Add(New ManagementBaseObject("ProcessorId", ProcessorId()))
                Case "WIN32_BIOS" : Found.Add(New ManagementBaseObject("SerialNumber", Dmi("product_serial")))
            End Select
            Return New ManagementObjectCollection(Found)
        End Function
        Private Shared Function Dmi(ByVal Name As String) As String
            Try
                Return Trim(IO.File.ReadAllText("/sys/class/dmi/id/" & Name))
            Catch ex As Exception
                Return ""
            End Try
        End Function
        ' As Windows gives it: CPUID(1) EDX (feature bits, named in cpuinfo's flags) then EAX (the signature).
        Private Shared Function ProcessorId() As String
            Dim Info As New Collections.Generic.Dictionary(Of String, String)
            Try
                For Each L As String In IO.File.ReadAllLines("/proc/cpuinfo")
                    If L = "" Then Exit For
                    If InStr(L, ":") > 0 Then Info(Split(L, ":")(0).Trim()) = Mid(L, InStr(L, ":") + 1).Trim()
                Next
            Catch ex As Exception
            End Try
            If Not Info.ContainsKey("flags") OrElse Not Info.ContainsKey("cpu family") Then Return ""
            Dim Bits() As String = Split("fpu vme de pse tsc msr pae mce cx8 apic - sep mtrr pge mca cmov pat pse36 pn clflush - dts acpi mmx fxsr sse sse2 ss ht tm ia64 pbe")
            Dim Flags() As String = Split(Info("flags")), Edx As UInteger = 0
            For b As Integer = 0 To 31
                If Array.IndexOf(Flags, Bits(b)) >= 0 Then Edx = Edx Or (1UI << b)
            Next
            Dim Family As Integer = Val(Info("cpu family")), Model As Integer = Val(Info("model"))
            Dim Eax As Integer = (Val(Info("stepping")) And 15) Or ((Model And 15) << 4) Or ((Model >> 4) << 16)
            Eax = Eax Or (If(Family >= 15, 15 Or ((Family - 15) << 12), Family) << 8)
            Return Hex(Edx).PadLeft(8, "0"c) & Hex(Eax).PadLeft(8, "0"c)
        End Function
    End Class

    Public Class ManagementObjectCollection
        Inherits Collections.ObjectModel.ReadOnlyCollection(Of ManagementBaseObject)
        Friend Sub New(ByVal Items As Collections.Generic.IList(Of ManagementBaseObject))
            MyBase.New(Items)
        End Sub
    End Class

    Public Class ManagementBaseObject
        Private ReadOnly Props As New Collections.Generic.Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        Friend Sub New(ByVal Name As String, ByVal Value As Object)
            Props(Name) = Value
        End Sub
        Default Public ReadOnly Property Item(ByVal propertyName As String) As Object
            Get
                ' A property name other than the object's single one throws KeyNotFoundException
                ' here, where System.Management throws ManagementException.
                Return Props(propertyName)
            End Get
        End Property
    End Class
End Namespace
