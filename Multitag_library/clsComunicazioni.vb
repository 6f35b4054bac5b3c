''' <summary>
''' The serial link to the controller. Commands go out as text ended by CR; replies and read codes
''' come back as lines ended by CR LF.
''' </summary>
Public Class clsComunicazioni

    ''' <summary>
    ''' Raised for each line the controller sends on its own while OnComm_Attivato is in force:
    ''' its bytes, its text with its CR LF, and Evento True.
    ''' </summary>
    Event ComRX(ByRef stringa As List(Of Byte), ByRef Sstringa As String, ByRef Evento As Boolean)

    Dim mPorta As New IO.Ports.SerialPort
    Dim mRiga As New List(Of Byte)
    Dim mAscolto As Boolean
    Dim mRicezione As Threading.Thread

    ''' <summary>
    ''' The port name (COM3, /dev/ttyUSB0). Setting it closes the open port first.
    ''' </summary>
    Public Property CommPort() As String
        Get
            CommPort = mPorta.PortName
        End Get
        Set(ByVal val As String)
            Attivo = False
            mPorta.PortName = val
        End Set
    End Property

    ''' <summary>
    ''' The baud rate, as "9600".
    ''' </summary>
    Public Property CommSettings() As String
        Get
            CommSettings = mPorta.BaudRate.ToString
        End Get
        Set(ByVal val As String)
            mPorta.BaudRate = CInt(val)
        End Set
    End Property

    ''' <summary>
    ''' True opens the port and False closes it. A port that cannot be opened stays closed.
    ''' </summary>
    Public Property Attivo() As Boolean
        Get
            Attivo = mPorta.IsOpen
        End Get
        Set(ByVal val As Boolean)
            SyncLock mPorta
                If val = mPorta.IsOpen Then Exit Property
                If val Then
                    Try
                        mPorta.Open()
                    Catch ex As Exception
                    End Try
                Else
                    mPorta.Close()
                End If
            End SyncLock
        End Set
    End Property

    Public Sub InviaComandoSenzaRisposta(ByVal Comando As String)
        SyncLock mPorta
            If mPorta.IsOpen Then mPorta.Write(Comando)
        End SyncLock
    End Sub

    ''' <summary>
    ''' Writes Comando &amp; Parametro &amp; Dati &amp; CR. With AttendiRisposta it first drops the
    ''' input still waiting, then waits up to TimeOut ms for the reply line and gives it back
    ''' without its CR LF.
    ''' </summary>
    Public Sub CONT125(ByVal Comando As String, ByVal Parametro As String, ByVal Dati As String, ByRef Esito As Integer, ByRef Risposta As String, ByVal TimeOut As Integer, ByVal AttendiRisposta As Boolean)
        Dim inizio As Integer
        Dim letto As String = ""
        SyncLock mPorta
            Esito = EsitiComunicazione.Esito_Errore
            If Not mPorta.IsOpen Then Exit Sub
            Try
                If AttendiRisposta Then mPorta.DiscardInBuffer()
                mPorta.Write(Comando & Parametro & Dati & vbCr)
                Esito = EsitiComunicazione.Esito_EsitoCorretto
                If Not AttendiRisposta Then Exit Sub
                Esito = EsitiComunicazione.Esito_TimeOut
                inizio = timeGetTime()
                Do Until timeGetTime() - inizio >= TimeOut
                    If mPorta.BytesToRead > 0 Then letto &= mPorta.ReadExisting()
                    If letto.Contains(vbCrLf) Then
                        Risposta = letto.Substring(0, letto.IndexOf(vbCrLf))
                        Esito = EsitiComunicazione.Esito_EsitoCorretto
                        Exit Do
                    End If
                Loop
            Catch ex As Exception
                Esito = EsitiComunicazione.Esito_Errore
            End Try
        End SyncLock
    End Sub

    ''' <summary>
    ''' Switches on the receive of unasked lines, as a comm control's OnComm event. The port is
    ''' polled by a thread of its own, since Mono never raises SerialPort.DataReceived.
    ''' </summary>
    Public Sub OnComm_Attivato()
        mAscolto = True
        If mRicezione Is Nothing Then
            mRicezione = New Threading.Thread(AddressOf Ricevi)
            mRicezione.IsBackground = True
            mRicezione.Start()
        End If
    End Sub

    ''' <summary>
    ''' Switches the receive off: what arrives is left for CONT125.
    ''' </summary>
    Public Sub OnComm_Disattivato()
        mAscolto = False
    End Sub

    Private Sub Ricevi()
        Dim righe As New List(Of List(Of Byte))
        Do
            SyncLock mPorta
                Try
                    Do While mAscolto AndAlso mPorta.IsOpen AndAlso mPorta.BytesToRead > 0
                        mRiga.Add(CByte(mPorta.ReadByte()))
                        If mRiga(mRiga.Count - 1) = 10 Then
                            righe.Add(mRiga)
                            mRiga = New List(Of Byte)
                        End If
                    Loop
                Catch ex As Exception
                End Try
            End SyncLock
            ' Raised outside the lock, so that a handler may wait on a thread that sends commands.
            For Each riga As List(Of Byte) In righe
                RaiseEvent ComRX(riga, Text.Encoding.ASCII.GetString(riga.ToArray), True)
            Next
            righe.Clear()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

End Class
