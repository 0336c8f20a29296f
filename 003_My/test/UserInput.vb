Imports System.Diagnostics
Imports System.Threading

''' <summary>
''' Test helper: opens the demo window as App does, and gives it real pointer and key input through
''' xdotool on the test display, pumping the window's messages until they are handled.
''' </summary>
Public Module UserInput

    ''' <summary>
    ''' App's own start: its MyApplication creates the main form.
    ''' </summary>
    Public Function OpenAsApp() As Form
        Dim appType As Type = Reflection.Assembly.Load("App").GetType("My.MyApplication")
        Dim app As Object = Activator.CreateInstance(appType, True)
        Dim flags As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance
        appType.GetMethod("OnCreateMainForm", flags).Invoke(app, Nothing)
        Dim mainForm As Form = CType(appType.GetProperty("MainForm", flags).GetValue(app, Nothing), Form)
        mainForm.StartPosition = FormStartPosition.Manual
        mainForm.Location = Point.Empty
        mainForm.Show()
        Pump()
        Return mainForm
    End Function

    Public Function Find(Of T As Control)(ByVal owner As Control, ByVal name As String) As T
        Return CType(owner.Controls.Find(name, True)(0), T)
    End Function

    Public Sub Pump()
        For i As Integer = 1 To 15
            Application.DoEvents()
            Thread.Sleep(15)
        Next
    End Sub

    Public Sub Xdo(ByVal args As String)
        Using p As Process = Process.Start(New ProcessStartInfo("xdotool", args) With {.UseShellExecute = False})
            p.WaitForExit()
        End Using
        Pump()
    End Sub

    Public Function Screen(ByVal target As Control, ByVal x As Integer, ByVal y As Integer) As String
        Dim pt As Point = target.PointToScreen(New Point(x, y))
        Return pt.X & " " & pt.Y
    End Function

    Public Sub MoveTo(ByVal target As Control, ByVal x As Integer, ByVal y As Integer)
        Xdo("mousemove " & Screen(target, x, y))
    End Sub

    Public Sub Click(ByVal target As Control, ByVal x As Integer, ByVal y As Integer)
        MoveTo(target, x, y)
        Xdo("click 1")
    End Sub

    Public Sub ClickCentre(ByVal target As Control)
        Click(target, target.Width \ 2, target.Height \ 2)
    End Sub

    ''' <summary>
    ''' Presses the left button at the source and lets a second xdotool carry the pointer to the
    ''' target and release it there, since a drag holds this thread until the drop.
    ''' </summary>
    Public Sub DragTo(ByVal source As Control, ByVal sx As Integer, ByVal sy As Integer, ByVal target As Control, ByVal tx As Integer, ByVal ty As Integer)
        Dim script As String = "sleep 1; xdotool mousemove " & Screen(source, sx + 30, sy + 30) & "; sleep 0.3; xdotool mousemove " &
            Screen(target, tx + 3, ty + 3) & "; sleep 0.3; xdotool mousemove " & Screen(target, tx, ty) & "; sleep 0.3; xdotool mouseup 1"
        MoveTo(source, sx, sy)
        Process.Start(New ProcessStartInfo("sh", "-c """ & script & """") With {.UseShellExecute = False})
        Xdo("mousedown 1")
        MoveTo(source, sx + 10, sy + 10)
        Thread.Sleep(2000)
        Pump()
    End Sub

End Module
