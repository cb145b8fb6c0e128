Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Shared steps for the tests: a shown form to host a control, mouse messages sent through a
''' control's window procedure as a user's mouse sends them, and a closer for the message boxes
''' that the detail classes open on bad input.
''' </summary>
Module Helpers

    Public Const WM_MOUSEMOVE As Integer = &H200
    Public Const WM_LBUTTONDOWN As Integer = &H201
    Public Const WM_LBUTTONUP As Integer = &H202

    Function ShowInForm(ByVal ctl As Control, Optional ByVal size As Size = Nothing) As Form
        Dim f As New Form
        f.ClientSize = If(size.IsEmpty, New Size(600, 500), size)
        f.Controls.Add(ctl)
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    Sub SendMouse(ByVal ctl As Control, ByVal msg As Integer, ByVal x As Integer, ByVal y As Integer)
        Dim buttons As Integer = If(msg = WM_LBUTTONUP, 0, 1)
        Dim m As Message = Message.Create(ctl.Handle, msg, New IntPtr(buttons), New IntPtr((y << 16) Or (x And &HFFFF)))
        ctl.GetType().GetMethod("WndProc", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(ctl, New Object() {m})
        Application.DoEvents()
    End Sub

    Sub ClickControl(ByVal ctl As Control, ByVal x As Integer, ByVal y As Integer)
        SendMouse(ctl, WM_LBUTTONDOWN, x, y)
        SendMouse(ctl, WM_LBUTTONUP, x, y)
    End Sub

    ''' <summary>
    ''' Runs action and presses OK on every message box it opens; returns how many there were.
    ''' </summary>
    Function CloseMessageBoxes(ByVal action As Action) As Integer
        Dim closed As Integer = 0
        Dim t As New Timer
        t.Interval = 50
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms
                                   If f.Modal Then f.DialogResult = DialogResult.OK : closed += 1 : Exit For
                               Next
                           End Sub
        t.Start()
        Try
            action()
        Finally
            t.Stop()
        End Try
        Return closed
    End Function

End Module
