''' <summary>
''' The library's jobs, each through a clsMultitag whose Comunicazione opens the controller
''' stand-in's port, as the program joins them.
''' </summary>
Public Class LibraryTests

    ''' <summary>
    ''' Opens the port at 9600 baud; a port that cannot open stays closed without an error, so a
    ''' failed link shows up only in later results.
    ''' </summary>
    Private Function Collega(ByVal Porta As String) As clsMultitag
        Dim m As New clsMultitag
        m.Comunicazione.CommPort = Porta
        m.Comunicazione.CommSettings = "9600"
        m.Comunicazione.Attivo = True
        Return m
    End Function

    ''' <summary>
    ''' "12" is the byte 00010010, which reversed is 01001000, or "48"; in "123" the odd last digit
    ''' 3 (0011) is reversed alone to 1100, or "C".
    ''' </summary>
    <Fact> Sub CodTranslate_reverses_the_bit_order_of_each_byte()
        Dim m As New clsMultitag
        Assert.Equal("48", m.CodTranslate("12"))
        Assert.Equal("48C", m.CodTranslate("123"))
        Assert.Equal("8", m.CodTranslate("a1"))
    End Sub

    <Fact> Sub GetVersion_answers_and_times_out_with_no_controller()
        Dim r As String = ""
        Using c As New Controllore("/tmp/mt-version")
            Assert.Equal(CLng(EsitiComunicazione.Esito_EsitoCorretto), Collega("/tmp/mt-version").GetVersion(r))
            Assert.Contains("MULTITAG", r)
        End Using
        ' A new pseudo-terminal's master: a port with nothing behind it.
        r = ""
        ' Opening /dev/ptmx makes a new pseudo-terminal that nothing answers, so the call waits
        ' out its time-out and leaves the reply empty.
        Assert.Equal(CLng(EsitiComunicazione.Esito_TimeOut), Collega("/dev/ptmx").GetVersion(r))
        Assert.Equal("", r)
    End Sub

    ''' <summary>
    ''' U12 becomes U48 and U34 becomes U2C, while the A tag keeps its digits. The second A12 comes
    ''' within the 300 ms debounce and is dropped. The second U34 comes 600 ms later and passes.
    ''' </summary>
    <Fact> Sub Continuos_raises_ReadCode_translated_and_filtered()
        Dim letti As New List(Of String)
        Using c As New Controllore("/tmp/mt-continuos")
            Dim m As clsMultitag = Collega("/tmp/mt-continuos")
            AddHandler m.ReadCode, Sub(tipo, codice) letti.Add(tipo & codice)
            m.ReverseCode = True
            m.debounce = 300
            m.Continuos()
            c.Tag("U12")
            c.Tag("A12")
            c.Tag("A12")
            c.Tag("U34")
            Threading.Thread.Sleep(600)
            c.Tag("U34")
            Threading.Thread.Sleep(300)
        End Using
        Assert.Equal({"U48", "A12", "U2C", "U2C"}, letti)
    End Sub

    <Fact> Sub WritePage_then_ReadPage_gives_the_data_back()
        Dim r As String = ""
        Using c As New Controllore("/tmp/mt-page")
            Dim m As clsMultitag = Collega("/tmp/mt-page")
            ' The controller takes W3DEADBEEF as page 3 plus eight hex digits and stores it, so
            ' the read that follows returns the same data.
            Assert.Equal(0L, m.WritePage("3", "DEADBEEF"))
            Assert.Equal(0L, m.ReadPage("3", r))
            Assert.Equal("DEADBEEF", r)
        End Using
    End Sub

    <Fact> Sub SetLed_AntennaPowerOff_Reset_and_LogIn_are_answered()
        Using c As New Controllore("/tmp/mt-commands", "1234")
            Dim m As clsMultitag = Collega("/tmp/mt-commands")
            Assert.Equal(0L, m.SetLed(1))
            Assert.Equal(0L, m.AntennaPowerOff())
            ' Reset's result is not checked.
            m.Reset()
            Assert.Equal(0L, m.LogIn("1234"))
        End Using
    End Sub

    <Fact> Sub CommPort_switches_the_open_port_and_a_port_that_cannot_open_stays_closed()
        Dim r As String = ""
        Using a As New Controllore("/tmp/mt-first"), b As New Controllore("/tmp/mt-second")
            Dim m As clsMultitag = Collega("/tmp/mt-first")
            ' Setting CommPort closes the first port before the second one is opened; after a is
            ' disposed, only b can answer the version request.
            m.Comunicazione.CommPort = "/tmp/mt-second"
            m.Comunicazione.Attivo = True
            a.Dispose()
            Assert.Equal(0L, m.GetVersion(r))
            Assert.Contains("MULTITAG", r)
            ' /tmp/mt-none has no link, so the open fails and the port stays closed.
            m.Comunicazione.CommPort = "/tmp/mt-none"
            m.Comunicazione.Attivo = True
            Assert.False(m.Comunicazione.Attivo)
            r = ""
            m.GetVersion(r)
            Assert.Equal("", r)
        End Using
    End Sub

End Class
