' Shared helpers for the reader library: a busy-wait based on timeGetTime, text for each
' EsitiComunicazione value, hex-to-bit conversions used to reorder code digits, and one step of a
' CRC-16 with polynomial &H1021. CodDalrobex depends on CalcolaBin and Esad, which exchange
' four-character groups of "0" and "1". crc_xmodem_update handles one byte per call, so the caller
' feeds each result back in as crc for the next byte.
Imports Microsoft.VisualBasic
Imports System
Imports System.Runtime.InteropServices
Friend Module modLettori


    Public TesseraLetta As String
    ''' <summary>
    ''' The values are not contiguous: 4 and 7 to 10 have no member, and RicavaDescrizioneEsito
    ''' returns an empty string for them and for any other unlisted value.
    ''' </summary>
    Public Enum EsitiComunicazione
        Esito_EsitoCorretto = 0
        Esito_ComandoInesistente = 1
        Esito_FormatoDatiNonValido = 2
        Esito_FormatoRispostaNonValido = 3
        Esito_BccErrato = 5
        Esito_ComandoNonValidoNelContesto = 6
        Esito_TimeOut = 11
        Esito_Errore = 12

    End Enum


   

    ''' <summary>
    ''' Spins without yielding until timeGetTime has moved on by dwMilliseconds, so the thread stays
    ''' busy for the whole wait; zero or a negative value returns at once.
    ''' </summary>
    Public Sub pausa(ByVal dwMilliseconds As Integer)
        Dim tempoIniziale As Integer
        tempoIniziale = timeGetTime
        Do Until timeGetTime - tempoIniziale >= dwMilliseconds
        Loop

    End Sub
    Public Declare Function timeGetTime Lib "winmm.dll" () As Integer
    Public Declare Sub Sleep Lib "kernel32" (ByVal dwMilliseconds As Integer)
    Public Const Seriale_Disponibile As Short = 1

    Public Const Seriale_Utilizzata As Short = 2

    Public Const Seriale_Inesistente As Short = 3

    Public Const TempoLed As Short = 150

    Public Const VerdeChiaro As Integer = 65280
    Public Const VerdeScuro As Integer = 32768
    Public Const RossoChiaro As Integer = 255
    Public Const RossoScuro As Integer = 128
    Public Const BleauChiaro As Integer = 16776960
    Public Const BleauScuro As Integer = 8388608
    Public Function RicavaDescrizioneEsito(ByRef Esito As EsitiComunicazione) As String
        Select Case Esito
            Case EsitiComunicazione.Esito_EsitoCorretto : RicavaDescrizioneEsito = "Esito Corretto"
            Case EsitiComunicazione.Esito_ComandoInesistente : RicavaDescrizioneEsito = "Comando inesistente"
            Case EsitiComunicazione.Esito_FormatoDatiNonValido : RicavaDescrizioneEsito = "Formato dati non valido"
            Case EsitiComunicazione.Esito_FormatoRispostaNonValido : RicavaDescrizioneEsito = "Formato risposta non valido"
            Case EsitiComunicazione.Esito_BccErrato : RicavaDescrizioneEsito = "BCC errato"
            Case EsitiComunicazione.Esito_ComandoNonValidoNelContesto : RicavaDescrizioneEsito = "Comando non valido nel contesto"
            Case EsitiComunicazione.Esito_TimeOut : RicavaDescrizioneEsito = "Time out"
            Case EsitiComunicazione.Esito_Errore : RicavaDescrizioneEsito = "Errore"
            Case Else : RicavaDescrizioneEsito = ""
        End Select
    End Function

    '
    ' Scopo della funzione: 
    '    decodifica del codice in accordo alla codifica di Dalrobex 
    ' Dati in ingresso: 
    '    Codice: codice da decodificare (max 9 caratteri) 
    ' Dati in uscita: 
    '    in uscita il codice decodificato in formato esadecimale.

    Public Function CodDalrobex(ByRef Codice As String) As String
        Dim Bin As String
        Dim StrHex As String
        Dim i As Short
        Bin = CalcolaBin(Codice)
        StrHex = ""

        ' Walks five 8-bit groups (i = 1, 9, 17, 25, 33), emitting the second nibble first and
        ' reversing each nibble's bits. For "1A", Bin is "00011010": bits 5-8 "1010" reverse to
        ' "0101" = "5" and bits 1-4 "0001" reverse to "1000" = "8", giving "58", the same as
        ' clsMultitag.CodTranslate. Groups past the end of Bin give short slices that Esad maps to
        ' "", so a shorter code gives shorter output, and only the first 40 bits are used.
        For i = 1 To 33 Step 8
            StrHex = StrHex & Esad(StrReverse(Mid(Bin, i + 4, 4)))
            StrHex = StrHex & Esad(StrReverse(Mid(Bin, i, 4)))
        Next i
        CodDalrobex = StrHex
    End Function

    '
    ' Scopo della funzione: 
    '    decodifica del codice nelle sue cifre basilari
    '

    Public Function CalcolaBin(ByRef sCodice As String) As String
        Dim ciclo As Short
        Dim Num As Short
        CalcolaBin = ""
        Num = Len(sCodice)
        For ciclo = 1 To Num
            ' A character other than 0-9 or uppercase A-F, lowercase hex included, adds nothing,
            ' which shifts every later digit out of its 4-bit alignment.
            CalcolaBin = CalcolaBin & Binario(Mid(sCodice, ciclo, 1))
        Next ciclo
    End Function


    Private Function Binario(ByRef val As String) As String
        Binario = ""
        Select Case val
            Case "0" : Binario = "0000"
            Case "1" : Binario = "0001"
            Case "2" : Binario = "0010"
            Case "3" : Binario = "0011"
            Case "4" : Binario = "0100"
            Case "5" : Binario = "0101"
            Case "6" : Binario = "0110"
            Case "7" : Binario = "0111"
            Case "8" : Binario = "1000"
            Case "9" : Binario = "1001"
            Case "A" : Binario = "1010"
            Case "B" : Binario = "1011"
            Case "C" : Binario = "1100"
            Case "D" : Binario = "1101"
            Case "E" : Binario = "1110"
            Case "F" : Binario = "1111"
        End Select
    End Function

    Private Function Esad(ByRef val As String) As String
        Esad = ""
        ' Input that is not exactly four "0"/"1" characters, such as a short slice from
        ' CodDalrobex, yields an empty string.
        Select Case val
            Case "0000" : Esad = "0"
            Case "0001" : Esad = "1"
            Case "0010" : Esad = "2"
            Case "0011" : Esad = "3"
            Case "0100" : Esad = "4"
            Case "0101" : Esad = "5"
            Case "0110" : Esad = "6"
            Case "0111" : Esad = "7"
            Case "1000" : Esad = "8"
            Case "1001" : Esad = "9"
            Case "1010" : Esad = "A"
            Case "1011" : Esad = "B"
            Case "1100" : Esad = "C"
            Case "1101" : Esad = "D"
            Case "1110" : Esad = "E"
            Case "1111" : Esad = "F"
        End Select
    End Function

    Public Function crc_xmodem_update(ByVal crc As UInt16, ByVal data As UInt16) As UInt16
        Dim i As Integer

        ' The data byte is moved into the high byte of crc; because data is UInt16, any bits above
        ' its low byte are shifted out.
        crc = crc Xor (data << 8)
        ' Eight shifts process the byte most significant bit first; when the top bit is set before
        ' a shift, the shifted value is XORed with &H1021.
        For i = 0 To 7
            If (crc And &H8000) Then
                ' The UInt16 shift drops the bit moved out of position 15, and CUShort brings the
                ' Integer result of the XOR back to 16 bits.
                crc = CUShort((crc << 1) Xor &H1021)
            Else

                crc = crc << 1
            End If
        Next

        Return crc

    End Function

End Module
