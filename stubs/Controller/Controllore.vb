''' <summary>
''' Stand-in for the RFID tag controller, a device that is not rebuilt here. socat makes a
''' pseudo-terminal linked at the given port path and hands its other end to this class, which
''' answers each command line (ended by CR) as the library expects. Each line given to Tag is a tag
''' that comes into the field (type letter and hex digits): it is sent, ended by CR LF, while
''' continuous mode is on, and waits until then.
''' Run as a program: Controller.exe port [password]; each line of standard input is a tag.
''' </summary>
Public Class Controllore
    Implements IDisposable

    Dim mSocat As Process
    Dim mPassword As String
    Dim mPagine(15) As String
    Dim mComando As String = ""
    Dim mContinuo As Boolean
    Dim mTag As New List(Of String)

    Public Shared Sub Main(ByVal args() As String)
        Dim riga As String
        Using c As New Controllore(args(0), If(args.Length > 1, args(1), "0000"))
            Console.WriteLine("Controller on " & args(0) & ": type a tag (U0123456789) a line")
            riga = Console.ReadLine()
            Do Until riga Is Nothing
                c.Tag(riga)
                riga = Console.ReadLine()
            Loop
        End Using
    End Sub

    Public Sub New(ByVal Porta As String, Optional ByVal Password As String = "0000")
        Dim info As New ProcessStartInfo("socat", "-d -d pty,raw,echo=0,link=" & Porta & " stdio")
        mPassword = Password
        For i As Integer = 0 To 15
            mPagine(i) = "00000000"
        Next
        info.UseShellExecute = False
        info.RedirectStandardInput = True
        info.RedirectStandardOutput = True
        info.RedirectStandardError = True
        mSocat = Process.Start(info)
        Dim ascolto As New Threading.Thread(AddressOf Ascolta)
        ascolto.IsBackground = True
        ascolto.Start()
        ' socat has made the link once it says so.
        Do Until mSocat.StandardError.ReadLine().Contains("starting data transfer loop")
        Loop
    End Sub

    Public Sub Tag(ByVal Codice As String)
        SyncLock Me
            mTag.Add(Codice)
            If mContinuo Then InviaTag()
        End SyncLock
    End Sub

    Private Sub InviaTag()
        For Each codice As String In mTag
            Invia(codice)
        Next
        mTag.Clear()
    End Sub

    Private Sub Invia(ByVal Riga As String)
        Dim dati() As Byte = Text.Encoding.ASCII.GetBytes(Riga & vbCrLf)
        mSocat.StandardInput.BaseStream.Write(dati, 0, dati.Length)
        mSocat.StandardInput.BaseStream.Flush()
    End Sub

    Private Sub Ascolta()
        Dim b As Integer = mSocat.StandardOutput.BaseStream.ReadByte()
        Do Until b < 0
            SyncLock Me
                Select Case b
                    Case 4
                        mContinuo = False
                        mComando = ""
                    Case 13, 10
                        If mComando <> "" Then Rispondi(mComando)
                        mComando = ""
                    Case Else
                        mComando &= ChrW(b)
                End Select
            End SyncLock
            b = mSocat.StandardOutput.BaseStream.ReadByte()
        Loop
    End Sub

    Private Sub Rispondi(ByVal Comando As String)
        Dim lettera As String = Comando.Substring(0, 1)
        Dim resto As String = Comando.Substring(1)
        Dim pagina As Integer = -1
        If resto <> "" Then pagina = "0123456789ABCDEF".IndexOf(resto.Substring(0, 1))
        Select Case lettera
            Case "V" : Invia("MULTITAG stand-in 1.0")
            Case "C"
                mContinuo = True
                InviaTag()
            Case "R"
                If pagina < 0 Or resto.Length <> 1 Then Invia("?") Else Invia(mPagine(pagina))
            Case "W"
                If pagina < 0 Or Not Text.RegularExpressions.Regex.IsMatch(resto, "^.[0-9A-F]{8}$") Then
                    Invia("?")
                Else
                    mPagine(pagina) = resto.Substring(1)
                    Invia("W")
                End If
            Case "d"
                If resto = "r" Or resto = "g" Or resto = "n" Then Invia(resto) Else Invia("?")
            Case "p" : Invia("p")
            Case "x"
                mContinuo = False
                Invia("x")
            Case "l"
                If resto = mPassword Then Invia("l") Else Invia("N")
            Case Else : Invia("?")
        End Select
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' At the end of its input socat ends and takes its link away.
        mSocat.StandardInput.Close()
        mSocat.WaitForExit()
    End Sub

End Class
