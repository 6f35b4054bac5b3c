''' <summary>
''' The options form and the one controller the program drives. Each code the controller reads
''' goes to the clipboard and is pasted into the window that has the focus.
''' </summary>
Module modMain

    Public frm As frmMain
    Public WithEvents mCont As New clsMultitag

    ''' <summary>
    ''' Raised on the serial receive's thread: the clipboard and SendKeys need the form's thread.
    ''' </summary>
    Private Sub mCont_ReadCode(ByVal Type As String, ByVal Code As String) Handles mCont.ReadCode
        frm.Invoke(New Action(Of String)(AddressOf IncollaCodice), Code)
    End Sub

    Private Sub IncollaCodice(ByVal Code As String)
        Clipboard.SetText(Code)
        SendKeys.SendWait("^v")
        If My.Settings.CRLF Then SendKeys.SendWait("{ENTER}")
        If My.Settings.DownArrow Then SendKeys.SendWait("{DOWN}")
        If My.Settings.Balloon Then frm.balloon(Code)
    End Sub

End Module
