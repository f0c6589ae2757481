Public Module FormLoader
    ''' <summary>
    ''' Opens the form of that name from this program as an MDI child of _frmParent, or brings it
    ''' to the front when it is open already. A name this program does not hold gives a message.
    ''' </summary>
    Public Sub LoadForm(ByVal _frmParent As Form, ByVal _strFormName As String)
        Dim formType As Type = GetType(FormLoader).Assembly.GetType("ScheduledSMS." & _strFormName)
        If formType Is Nothing Then
            MsgBox(_strFormName & " is not part of this program.")
            Exit Sub
        End If
        For Each frmChild As Form In _frmParent.MdiChildren
            If frmChild.GetType Is formType Then
                frmChild.Activate()
                Exit Sub
            End If
        Next
        Dim frmNew As Form = CType(Activator.CreateInstance(formType), Form)
        frmNew.MdiParent = _frmParent
        frmNew.Show()
    End Sub
End Module
