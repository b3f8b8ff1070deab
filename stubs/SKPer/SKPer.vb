' Stands in for SKPer, the maker's licence component (conset.SKPer): there is no licence server here, so nothing is
' ever granted (RetComP gives no company id, never "DEMO"); NoToWord writes an amount in words as the slips print it.
Public Class SKPerLicence
    Private Shared ReadOnly Ones() As String = Split(",One,Two,Three,Four,Five,Six,Seven,Eight,Nine,Ten,Eleven,Twelve,Thirteen,Fourteen,Fifteen,Sixteen,Seventeen,Eighteen,Nineteen", ",")
    Private Shared ReadOnly Tens() As String = Split(",,Twenty,Thirty,Forty,Fifty,Sixty,Seventy,Eighty,Ninety", ",")

    ' Asks the licence server for this company's permission: no server, no permission.
    Public Sub SKPerMision(ByVal CompCode As String)
    End Sub

    Public Function RetComP() As String
        Return ""
    End Function

    ' 1234567.5 -> "Rupees Twelve Lakh Thirty Four Thousand Five Hundred Sixty Seven and Paise Fifty Only" (Indian grouping).
    Public Function NoToWord(ByVal Amount As Object) As String
        Dim Paise As Long = CLng(Math.Round(Math.Abs(CDec(Val(Amount))) * 100, MidpointRounding.AwayFromZero))
        Dim Rupees As Long = Paise \ 100
        Paise = Paise Mod 100
        If Paise = 0 Then Return "Rupees " & If(Rupees = 0, "Zero", Words(Rupees)) & " Only"
        Return If(Rupees = 0, "", "Rupees " & Words(Rupees) & " and ") & "Paise " & Words(Paise) & " Only"
    End Function

    Private Shared Function Words(ByVal N As Long) As String
        If N >= 10000000 Then Return Trim(Words(N \ 10000000) & " Crore " & Words(N Mod 10000000))
        If N >= 100000 Then Return Trim(Words(N \ 100000) & " Lakh " & Words(N Mod 100000))
        If N >= 1000 Then Return Trim(Words(N \ 1000) & " Thousand " & Words(N Mod 1000))
        If N >= 100 Then Return Trim(Ones(N \ 100) & " Hundred " & Words(N Mod 100))
        If N >= 20 Then Return Trim(Tens(N \ 10) & " " & Ones(N Mod 10))
        Return Ones(N)
    End Function
End Class
