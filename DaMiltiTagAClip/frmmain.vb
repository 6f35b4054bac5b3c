''' <summary>
''' Manages the connection to a serial device whose version reply contains "MULTITAG", keeps the
''' chosen port and the user options in My.Settings, and mostly stays hidden behind the tray icon.
''' On load it copies the settings into the controls and into mCont, then probes only the saved
''' port. On a match it saves the port, starts mCont.Continuos, shows a tray balloon and hides the
''' form with trHide; otherwise it shows the form. Every probe follows the same order: set port,
''' 9600 and Attivo, send two Chr(4), sleep, call GetVersion, test the reply, call OnComm_Attivato,
''' save the port, then call Continuos. Closing the window only hides it, and just the Exit menu
''' item ends the process.
''' </summary>
Public Class frmMain

    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Every close request is cancelled and the form is hidden, so the window goes back to the
        ' tray instead of closing.
        e.Cancel = True
        Me.Hide()
    End Sub

    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim gs() As String
        Dim gPort As String
        Dim blBeep As Boolean
        Dim mStr As String
        Dim ok As Boolean = False
        gs = IO.Ports.SerialPort.GetPortNames()
        frm = Me

        ' Setting Checked or Value here can raise the change handlers below, which write the same
        ' values back and save them.
        chkBalloon.Checked = My.Settings.Balloon
        chkTranslateCode.Checked = My.Settings.Translate
        chkCRLF.Checked = My.Settings.CRLF
        chkDown.Checked = My.Settings.DownArrow
        nudDebounce.Value = My.Settings.Debounce
        mCont.debounce = My.Settings.Debounce
        mCont.ReverseCode = My.Settings.Translate
        ' Only the port saved in My.Settings.COM is tried at startup. If it is not in GetPortNames
        ' or the probe fails, no port is kept active and the form is shown.
        For Each gPort In gs
            If My.Settings.COM = gPort Then
                cmbSeriale.Items.Add(gPort)
                cmbSeriale.SelectedIndex = 0
                mCont.Comunicazione.CommPort = gPort
                mCont.Comunicazione.CommSettings = "9600"
                mCont.Comunicazione.Attivo = True
                ' The probe runs after OnComm_Disattivato; OnComm_Attivato is only called once the
                ' reply matches.
                mCont.Comunicazione.OnComm_Disattivato()

                mCont.Comunicazione.InviaComandoSenzaRisposta("" & Chr(4) & Chr(4) & vbCr & vbLf)
                System.Threading.Thread.Sleep(100) 'attendo
                mStr = ""
                ' GetVersion fills mStr. A match needs "MULTITAG" anywhere in the reply,
                ' case-sensitive, so "xMULTITAG" matches and "multitag" does not. Because mStr
                ' starts empty, a call that leaves it untouched counts as not found.
                mCont.GetVersion(mStr, 1)
                System.Threading.Thread.Sleep(100) 'attendo
                blBeep = False
                If mStr.IndexOf("MULTITAG") >= 0 Then
                    blBeep = True

                    My.Settings.COM = mCont.Comunicazione.CommPort
                    My.Settings.Save()
                    mCont.Comunicazione.OnComm_Attivato()

                    mCont.Continuos()

                    System.Threading.Thread.Sleep(100) 'attendo
                    ok = True

                    mSystray.Visible = True
                    mSystray.ShowBalloonTip(500, "MultitagClip", "Application Ready", ToolTipIcon.Info)
                    ' trHide hides the form on its first tick. Exit For stops at the first match.
                    trHide.Enabled = True
                    Exit For
                End If
            End If
        Next gPort
        If ok = False Then
            Me.Show()
        End If

    End Sub

    Private Sub trHide_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles trHide.Tick
        ' Disabling the timer first makes this a one-shot tick.
        trHide.Enabled = False
        Me.Hide()
    End Sub

    Private Sub cmdSearh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSearh.Click
        Dim gs() As String
        Dim gPort As String

        gs = IO.Ports.SerialPort.GetPortNames()
        If gs.Length = 0 Then
            MsgBox("No Serial ports available", MsgBoxStyle.Critical, "MultitagClip")
            Exit Sub
        End If

        ' Rebuilding the list drops the current selection, so cmdSet needs a new choice first.
        cmbSeriale.Items.Clear()
        For Each gPort In gs
            cmbSeriale.Items.Add(gPort)
        Next gPort

    End Sub

    Private Sub btnSearchCont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearchCont.Click
        Dim gPort As Object
        Dim mStr As String
        Dim ok As Boolean = False
        ' Ports are probed in list order and the loop stops at the first match. If the list is
        ' empty the loop is skipped and "not found" is reported.
        For Each gPort In cmbSeriale.Items
            cmbSeriale.SelectedItem = gPort

            mCont.Comunicazione.CommPort = gPort
            mCont.Comunicazione.CommSettings = "9600"
            mCont.Comunicazione.Attivo = True
            ' Debounce is forced to 100 here and in cmdSet, ignoring nudDebounce and the saved
            ' setting.
            mCont.debounce = 100
            mCont.Comunicazione.InviaComandoSenzaRisposta("" & Chr(4) & Chr(4))
            ' The two sleeps block the UI for about 300 ms per port, so 4 ports can take about 1.2
            ' s plus GetVersion time.
            System.Threading.Thread.Sleep(200) 'attendo
            mStr = ""
            mCont.GetVersion(mStr, 1)
            System.Threading.Thread.Sleep(100) 'attendo

            If mStr.IndexOf("MULTITAG") >= 0 Then
                ok = True
                mCont.Comunicazione.OnComm_Attivato()
                My.Settings.COM = mCont.Comunicazione.CommPort
                My.Settings.Save()

                mCont.Continuos()

                System.Threading.Thread.Sleep(100) 'attendo
                Exit For
            End If
        Next gPort
        If ok = False Then
            MsgBox("Cont Multitag not found", MsgBoxStyle.Critical, "MultitagClip")
        Else
            MsgBox("Cont Multitag found", MsgBoxStyle.Information, "MultitagClip")
        End If
    End Sub

    Private Sub chkBalloon_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkBalloon.CheckedChanged
        My.Settings.Balloon = chkBalloon.Checked
        My.Settings.Save()
    End Sub

    Private Sub chkTranslateCode_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkTranslateCode.CheckedChanged
        My.Settings.Translate = chkTranslateCode.Checked
        mCont.ReverseCode = chkTranslateCode.Checked
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' Shows mStr in a tray balloon titled "Read Code" for 2000 ms.
    ''' </summary>
    Public Sub balloon(ByVal mStr As String)
        mSystray.ShowBalloonTip(2000, "Read Code", mStr, ToolTipIcon.Info)
    End Sub

    Private Sub OptionsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionsToolStripMenuItem.Click
        Me.Show()
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        'to be sure also if same other exe running
        mCont.Comunicazione.Attivo = False
        ' Close is cancelled by FormClosing, so this only hides the form, and End then stops the
        ' process.
        Me.Close()
        mSystray.Visible = False
        End
    End Sub

    Private Sub nudDebounce_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudDebounce.ValueChanged
        My.Settings.Debounce = nudDebounce.Value
        ' The new value goes to mCont at once and is saved on every change, including each arrow
        ' click.
        mCont.debounce = nudDebounce.Value
        My.Settings.Save()
    End Sub

    Private Sub chkCRLF_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCRLF.CheckedChanged
        My.Settings.CRLF = chkCRLF.Checked
        My.Settings.Save()
    End Sub

    Private Sub chkDown_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDown.CheckedChanged
        My.Settings.DownArrow = chkDown.Checked
        My.Settings.Save()
    End Sub

    Private Sub cmdSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSet.Click
        Dim mStr As String
        ' SelectedIndex is -1 when no port is chosen.
        If cmbSeriale.SelectedIndex < 0 Then
            MsgBox("Select a serial port", MsgBoxStyle.Critical, "MultitagClip")
            Exit Sub
        End If
        mCont.Comunicazione.CommPort = cmbSeriale.SelectedItem
        mCont.Comunicazione.CommSettings = "9600"
        mCont.Comunicazione.Attivo = True
        mCont.debounce = 100

        mCont.Comunicazione.InviaComandoSenzaRisposta("" & Chr(4) & Chr(4))
        System.Threading.Thread.Sleep(200) 'attendo
        mStr = ""
        mCont.GetVersion(mStr, 1)
        System.Threading.Thread.Sleep(100) 'attendo

        If mStr.IndexOf("MULTITAG") >= 0 Then
            mCont.Comunicazione.OnComm_Attivato()
            My.Settings.COM = mCont.Comunicazione.CommPort
            My.Settings.Save()

            mCont.Continuos()

            MsgBox("Multitag connected", MsgBoxStyle.Information, "MultitagClip")
        Else
            MsgBox("Multitag is not connected", MsgBoxStyle.Critical, "MultitagClip")
        End If
    End Sub
End Class
