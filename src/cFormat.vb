''' <summary>
''' Formats for display and for the services.
''' </summary>
Public Class cFormat

    ''' <summary>
    ''' "" for an empty value; the masked CNPJ (14 digits) or CPF (11 digits) when its check digits
    ''' hold; "False" otherwise. Characters other than digits are ignored, so a masked value gives
    ''' its own mask back.
    ''' </summary>
    Public Shared Function Format_CPFCNPJ(varValor As String) As String
        If If(varValor, "").Trim() = "" Then Return ""
        Dim varNum As String = ""
        For Each varC As Char In varValor
            If Char.IsDigit(varC) Then varNum &= varC
        Next

        ' CPF weighs its digits from 2 up to 11, CNPJ from 2 up to 9 and then 2 again.
        Dim varPesoMax As Integer = If(varNum.Length = 11, 11, 9)
        If (varNum.Length = 11 Or varNum.Length = 14) AndAlso
            Digito_Mod11(Left(varNum, varNum.Length - 2), varPesoMax) = varNum(varNum.Length - 2) AndAlso
            Digito_Mod11(Left(varNum, varNum.Length - 1), varPesoMax) = varNum(varNum.Length - 1) Then
            If varNum.Length = 11 Then Return Format(CLng(varNum), "000\.000\.000\-00")
            Return Format(CLng(varNum), "00\.000\.000\/0000\-00")
        End If
        Return "False"
    End Function

    Private Shared Function Digito_Mod11(varNum As String, varPesoMax As Integer) As Char
        Dim varSoma As Integer = 0
        Dim varPeso As Integer = 2
        For i = varNum.Length - 1 To 0 Step -1
            varSoma += Val(varNum(i)) * varPeso
            varPeso = If(varPeso = varPesoMax, 2, varPeso + 1)
        Next
        Dim varResto As Integer = varSoma Mod 11
        Return CStr(If(varResto < 2, 0, 11 - varResto))
    End Function

    ''' <summary>
    ''' The last varTam characters of varTexto, or all of it when it is shorter.
    ''' </summary>
    Public Shared Function Rigth(varTexto As String, varTam As Integer) As String
        Return Right(varTexto, varTam)
    End Function
End Class
