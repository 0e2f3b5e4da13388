''' <summary>Contains common numeric operations.</summary>
<System.Runtime.InteropServices.ComVisible(False)> _
Public Class NumUtility
#Region "Numeric Conversion"
  ''' <summary>Convert from hexadecimal to decimal format numbers.</summary>
  ''' <example>Function usage: <code>NumUtility.HexToInt(0xFFA1)</code></example>
  Public Shared Function HexToInt(ByVal strDato As String) As Object
    ' The value is a Double, because Val and the ^ operator both produce Doubles.
    Dim objDec As Object = 0

    Dim intLog As Integer = 0

    For intI As Integer = intLog To Len(strDato) - 1
      ' Each digit, counted from the right, is multiplied by 16 to the power of its position. "1F"
      ' gives 15*1 + 1*16 = 31.
      objDec += (Val("&h" + (Mid(strDato, Len(strDato) - intI, 1))) * (16 ^ intI))
    Next

    Return objDec

  End Function

  ''' <summary>Convert from Binary to Integer format numbers.</summary>
  Public Shared Function BinToInt(ByVal strBinNumber As String) As Integer
    Dim intTransVal As Integer            'Transformed value
    Dim intTransInd As Integer            'Transformed index
    Dim intAggregate As Integer = 0       'Aggregate value calculated on each iteration before final assign to intTransVal

    ' Reversed so that position 1 is the least significant bit. "101" gives 1 + 0 + 4 = 5.
    strBinNumber = StrReverse(strBinNumber)

    For intI As Integer = 1 To Len(strBinNumber)
      '2 Divided (number) digits up 2 to for each one
      intTransInd = Mid(strBinNumber, intI, 1)
      intAggregate += (intTransInd * (2 ^ (intI - 1))) 'Calculate the aggregate value
    Next
    intTransVal = intAggregate
    Return intTransVal
  End Function

  ''' <summary>Convert from Integer to Binary format numbers without pad the string.</summary>
  Public Shared Function IntToBin(ByVal intDecNumber As Long, Optional ByVal DigitNumber As Integer = 0, Optional ByVal DigitType As String = "0") As String
    Dim strBinNumber As String
    strBinNumber = String.Empty
    ' Zero or a negative number gives an empty string. 6 gives "110".
    While intDecNumber > 0
      If (intDecNumber Mod (CLng(2))) = 0 Then ' Verifico il resto della divisione
        strBinNumber = "0" & strBinNumber
      Else
        strBinNumber = "1" & strBinNumber
      End If
      intDecNumber = intDecNumber \ 2
    End While

    If DigitNumber = 0 Then
      Return strBinNumber
    Else
      Return StringUtility.StrPad(strBinNumber, DigitType, DigitNumber)
    End If

  End Function
#End Region

End Class
