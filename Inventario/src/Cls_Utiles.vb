''' <summary>
''' Keyboard filters and the Chilean RUT check of the customer and supplier forms. The filters
''' answer True when the typed character must be dropped (the caller sets e.Handled).
''' </summary>
Public Class Cls_Utiles

    ''' <summary>True for anything but a digit, backspace (8) or Enter (13): '5' → False, 'a' → True.</summary>
    Public Function SoloNumeros(ByVal valor As Char) As Boolean
        If Char.IsDigit(valor) AndAlso valor <= "9"c Then Return False
        If valor = ChrW(8) OrElse valor = ChrW(13) Then Return False
        Return True
    End Function

    ''' <summary>
    ''' Check-digit box: True (drop) for anything but a digit, 'k'/'K', backspace or Enter. A typed
    ''' 'k' is kept as typed; ValidarRut compares without case.
    ''' </summary>
    Public Function ValoresRut(ByVal valor As Char) As Boolean
        If valor = "k"c OrElse valor = "K"c Then Return False
        Return SoloNumeros(valor)
    End Function

    ''' <summary>
    ''' Check digit of a RUT number by modulo 11: the digits from the right times 2,3,4,5,6,7,2,3…,
    ''' 11 − (sum mod 11); 11 → "0", 10 → "K". Dots, dashes and spaces in the number are ignored;
    ''' "" when it holds no digits or something else.
    ''' </summary>
    Public Function DigitoVerificador(ByVal rut As String) As String
        Dim numero As String = If(rut, "").Replace(".", "").Replace("-", "").Replace(" ", "").Trim
        If numero = "" Then Return ""
        For Each c As Char In numero
            If Not (c >= "0"c AndAlso c <= "9"c) Then Return ""
        Next
        Dim suma As Integer = 0
        Dim factor As Integer = 2
        For i As Integer = numero.Length - 1 To 0 Step -1
            suma += (AscW(numero(i)) - AscW("0"c)) * factor
            factor = If(factor = 7, 2, factor + 1)
        Next
        Dim resto As Integer = 11 - (suma Mod 11)
        Select Case resto
            Case 11 : Return "0"
            Case 10 : Return "K"
            Case Else : Return resto.ToString
        End Select
    End Function

    ''' <summary>
    ''' True when digito is the check digit of rut ("12345678","5" → True; "k" and "K" alike). An
    ''' empty RUT or digit is False.
    ''' </summary>
    Public Function ValidarRut(ByVal rut As String, ByVal digito As String) As Boolean
        Dim dv As String = DigitoVerificador(rut)
        If dv = "" Then Return False
        Return String.Equals(dv, If(digito, "").Trim.ToUpper, StringComparison.Ordinal)
    End Function

    ''' <summary>Enter moves on like Tab; the key itself is swallowed.</summary>
    Public Sub tab(ByVal e As KeyEventArgs)
        If e.KeyCode = Keys.Enter OrElse e.KeyCode = Keys.Return Then
            e.Handled = True
            e.SuppressKeyPress = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

End Class
