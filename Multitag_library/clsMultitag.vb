''' <summary>
''' Drives a tag reader through the Comunicazione object. Each command method calls
''' OnComm_Disattivato, sends a one- or two-letter command through CONT125 and returns its Esito;
''' Continuos instead calls OnComm_Attivato, passes False and always returns 0. Incoming lines reach
''' the ComRX handler, which strips CRLF and splits off the first character as the type. When
''' ReverseCode is set, a type "U" code goes through CodTranslate, which swaps each character pair
''' and bit-reverses each hex digit, so "1A" becomes "58". ReadCode is suppressed while the same
''' code repeats within debounce ticks. Because lastTime updates on every line, a steady stream of
''' one code stays silent.
''' </summary>
Public Class clsMultitag

    Public WithEvents Comunicazione As New clsComunicazioni

    Event ReadCode(ByVal Type As String, ByVal Code As String)

    Dim lastCode As String
    Dim lastTime As Long = 0

    Dim mDebounce As Long
    Public Property debounce() As Long
        Get
            debounce = mDebounce
        End Get
        Set(ByVal val As Long)
            mDebounce = val
        End Set
    End Property

    Dim mReverseCode As Boolean
    Public Property ReverseCode() As Boolean
        Get
            ReverseCode = mReverseCode
        End Get
        Set(ByVal val As Boolean)
            mReverseCode = val
        End Set
    End Property

    Public Function CodTranslate(Codice As String) As String
        Dim i As Integer
        CodTranslate = ""
        For i = 1 To Codice.Length Step 2
            CodTranslate &= InvertiPesoBit(Mid(Codice, i + 1, 1))
            CodTranslate &= InvertiPesoBit(Mid(Codice, i, 1))
        Next

    End Function

    Private Function InvertiPesoBit(ByVal val As String) As String
        InvertiPesoBit = ""
        Select Case val
            Case "0" : InvertiPesoBit = "0"
            Case "1" : InvertiPesoBit = "8"
            Case "2" : InvertiPesoBit = "4"
            Case "3" : InvertiPesoBit = "C"
            Case "4" : InvertiPesoBit = "2"
            Case "5" : InvertiPesoBit = "A"
            Case "6" : InvertiPesoBit = "6"
            Case "7" : InvertiPesoBit = "E"
            Case "8" : InvertiPesoBit = "1"
            Case "9" : InvertiPesoBit = "9"
            Case "A" : InvertiPesoBit = "5"
            Case "B" : InvertiPesoBit = "D"
            Case "C" : InvertiPesoBit = "3"
            Case "D" : InvertiPesoBit = "B"
            Case "E" : InvertiPesoBit = "7"
            Case "F" : InvertiPesoBit = "F"
        End Select
    End Function


    Function AntennaPowerOff(Optional ByVal Sintassi As Integer = 1) As Long
        Dim Esito As Integer
        Dim Risposta As String = ""
        Comunicazione.OnComm_Disattivato()
        Comunicazione.CONT125("p", "", "", Esito, Risposta, 500, True)
        AntennaPowerOff = Esito
        Sintassi = 1
        If Len(Risposta) > 0 Then
            If UCase(Left(Risposta, 1)) = "N" Then
                Sintassi = 1
            ElseIf Left(Risposta, 1) = "?" Then
                Sintassi = 2
            Else
                Sintassi = 0
            End If
        End If
    End Function

    Function ReadPage(ByVal NPage As String, ByRef Risposta As String, Optional ByVal Sintassi As Integer = 1) As Long
        Comunicazione.OnComm_Disattivato()
        Dim Esito As Integer
        Comunicazione.CONT125("R", NPage, "", Esito, Risposta, 500, True)
        ReadPage = Esito
        Sintassi = 1
        If Len(Risposta) > 0 Then
            If UCase(Left(Risposta, 1)) = "N" Then
                Sintassi = 1
            ElseIf Left(Risposta, 1) = "?" Then
                Sintassi = 2
            Else
                Sintassi = 0
            End If
        End If
    End Function

    Function SetLed(ByVal value As Integer, Optional ByVal Sintassi As Integer = 1) As Long
        Dim Led As String
        Dim Esito As Integer
        Dim Risposta As String = ""
        ' led
        Led = "d"
        Select Case value
            Case 0 : Led &= "r"
            Case 1 : Led &= "g"
            Case 2 : Led &= "n"
        End Select
        Comunicazione.OnComm_Disattivato()
        Comunicazione.CONT125(Led, "", "", Esito, Risposta, 500, True)
        SetLed = Esito
        Sintassi = 1
        If Len(Risposta) > 0 Then
            If UCase(Left(Risposta, 1)) = "N" Then
                Sintassi = 1
            ElseIf Left(Risposta, 1) = "?" Then
                Sintassi = 2
            Else
                Sintassi = 0
            End If
        End If
    End Function

    Function WritePage(ByVal NPage As String, ByVal Dati As String, Optional ByVal Sintassi As Integer = 1) As Long
        Dim Esito As Integer
        Dim Risposta As String = ""
        Comunicazione.OnComm_Disattivato()
        Comunicazione.CONT125("W", NPage, Dati, Esito, Risposta, 500, True)
        WritePage = Esito
        If Len(Risposta) > 0 Then
            If UCase(Left(Risposta, 1)) = "N" Then
                Sintassi = 1
            ElseIf Left(Risposta, 1) = "?" Then
                Sintassi = 2
            Else
                Sintassi = 0
            End If
        End If
    End Function

    Sub Reset()
        Comunicazione.OnComm_Disattivato()
        Dim Esito As Integer
        Comunicazione.CONT125("x", "", "", Esito, "", 500, True)
    End Sub

    Function GetVersion(ByRef Risposta As String, Optional ByVal Sintassi As Integer = 1) As Long
        Comunicazione.OnComm_Disattivato()
        Dim Esito As Integer
        Comunicazione.CONT125("V", "", "", Esito, Risposta, 500, True)
        GetVersion = Esito
        Sintassi = 1
        If Len(Risposta) > 0 Then
            If UCase(Left(Risposta, 1)) = "N" Then
                Sintassi = 1
            ElseIf Left(Risposta, 1) = "?" Then
                Sintassi = 2
            Else
                Sintassi = 0
            End If
        End If
    End Function

    Function Continuos() As Long
        Dim Esito As Integer
        Dim Risposta As String = ""
        Comunicazione.OnComm_Attivato()
        Comunicazione.CONT125("C", "", "", Esito, Risposta, 500, False)
        Continuos = 0
    End Function

    Function LogIn(ByVal Password As String, Optional ByVal Sintassi As Integer = 1) As Long
        Dim Esito As Integer
        Dim Risposta As String = ""
        Comunicazione.OnComm_Disattivato()
        Comunicazione.CONT125("l", "", Password, Esito, Risposta, 500, True)
        LogIn = Esito
        Sintassi = 1
        If Len(Risposta) > 0 Then
            If UCase(Left(Risposta, 1)) = "N" Then
                Sintassi = 1
            ElseIf Left(Risposta, 1) = "?" Then
                Sintassi = 2
            Else
                Sintassi = 0
            End If
        End If
    End Function

    Private Sub Comunicazione_ComRX(ByRef stringa As List(Of Byte), ByRef Sstringa As String, ByRef Evento As Boolean) Handles Comunicazione.ComRX
        Dim sType As String = ""
        Dim Code As String = ""
        Sstringa = Sstringa.Replace(vbCrLf, "")
        If Sstringa.Length = 0 Then
        Else
            sType = Sstringa.Substring(0, 1)
            Code = Sstringa.Substring(1)
            Dim adesso As Long


            adesso = timeGetTime()

            If mReverseCode And sType = "U" Then
                Code = CodTranslate(Code)
            End If

            If lastCode <> Code Or adesso - lastTime > mDebounce Then
                Debug.Print((adesso - lastTime) & ">" & mDebounce & "  Condition=" & ((adesso - lastTime) > mDebounce))
                Debug.Print("#" & lastCode & "# = #" & Code & "#  Condition=" & (lastCode = Code))


                RaiseEvent ReadCode(sType, Code)
            End If
            lastTime = adesso
            lastCode = Code

        End If
    End Sub
End Class
