Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Drives a form as a user would: shows it, pumps its messages, answers its modal dialogs.</summary>
Public Module Ui

    Public Function ShowForm(Of T As Form)(create As Func(Of T)) As T
        SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        Dim form = create()
        form.Show()
        Pump()
        Return form
    End Function

    Public Sub Pump(Optional milliseconds As Integer = 100)
        Dim until = DateTime.Now.AddMilliseconds(milliseconds)
        While DateTime.Now < until
            Application.DoEvents()
            Thread.Sleep(5)
        End While
    End Sub

    Public Sub Click(button As Button)
        button.PerformClick()
        Pump()
    End Sub

    ''' <summary>Pumps until the text box holds every part, or fails after a few seconds.</summary>
    Public Sub WaitFor(box As TextBox, ParamArray parts As String())
        Dim until = DateTime.Now.AddSeconds(5)
        While DateTime.Now < until AndAlso Not parts.All(Function(p) box.Text.Contains(p))
            Pump(20)
        End While
        For Each part In parts
            Assert.Contains(part, box.Text)
        Next
    End Sub

    ''' <summary>Runs act while handle deals with the first modal window it opens; returns its message or title.</summary>
    Public Function Modal(act As Action, handle As Action(Of Form)) As String
        Dim seen As String = Nothing
        Dim timer As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler timer.Tick,
            Sub()
                Dim shown = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Modal)
                If shown Is Nothing Then Return
                timer.Stop()
                Dim text = shown.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                seen = If(text Is Nothing, shown.Text, CStr(text.GetValue(shown)))
                handle(shown)
            End Sub
        timer.Start()
        act()
        Pump()
        timer.Dispose()
        Return seen
    End Function

    ''' <summary>Runs act on a form started while TAPI's settings hold the dialing location and no line.</summary>
    Public Sub WithNoLines(Of T As Form)(create As Func(Of T), act As Action(Of T))
        Dim path = Stubs.Telephony.SettingsPath
        Stubs.Telephony.SettingsPath = IO.Path.GetTempFileName()
        IO.File.WriteAllText(Stubs.Telephony.SettingsPath, "location=1,212")
        Try
            Using form = ShowForm(create)
                act(form)
            End Using
        Finally
            IO.File.Delete(Stubs.Telephony.SettingsPath)
            Stubs.Telephony.SettingsPath = path
        End Try
    End Sub

    Public Sub CloseModal(shown As Form)
        shown.Close()
    End Sub

    Public Function TypeInto(box As String, text As String) As Action(Of Form)
        Return Sub(shown)
                   shown.Controls(box).Text = text
                   CType(shown.AcceptButton, Button).PerformClick()
               End Sub
    End Function
End Module
