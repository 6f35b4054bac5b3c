''' <summary>
''' The program as it starts: frmMain finds the saved port's controller and each tag read goes to
''' the clipboard. Needs a display (Xvfb) and root, for the port's link under /dev.
''' </summary>
Public Class ProgramTests

    <Fact> Sub A_tag_read_after_start_lands_on_the_clipboard()
        Dim fine As Date = Now.AddSeconds(5)
        Using c As New Controllore("/dev/ttyUSB9")
            DaMiltiTagAClip.My.MySettings.Default.COM = "/dev/ttyUSB9"
            DaMiltiTagAClip.My.MySettings.Default.Translate = True
            Dim f As New DaMiltiTagAClip.frmMain
            f.Show()
            c.Tag("U12")
            Do Until Windows.Forms.Clipboard.GetText() = "48" Or Now > fine
                Windows.Forms.Application.DoEvents()
            Loop
            Assert.Equal("48", Windows.Forms.Clipboard.GetText())
            DaMiltiTagAClip.mCont.Comunicazione.Attivo = False
        End Using
    End Sub

End Class
