Imports System.IO
Imports System.Reflection
Imports WindowsApplication1

' One test at a time: they share the machine's serial ports.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class Form1Tests
    Implements IDisposable

    ' Mono lists the /dev/ttyS*, ttyUSB* and ttyACM* entries as ports, so a test plugs one by
    ' making such an entry and unplugs it by removing it again.
    Private ReadOnly plugged As New List(Of String)

    Private Sub Plug(ParamArray ports As String())
        For Each port In ports
            Assert.False(File.Exists(port), port & " is on this machine already")
            File.WriteAllText(port, "")
            plugged.Add(port)
        Next
    End Sub

    ''' <summary>
    ''' Removing the path from plugged as well leaves Dispose only the entries that still exist.
    ''' </summary>
    Private Sub Unplug(port As String)
        File.Delete(port)
        plugged.Remove(port)
    End Sub

    ''' <summary>
    ''' xUnit disposes each test's instance after the test, so every entry Plug made is removed even
    ''' when an assertion failed halfway.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        plugged.ForEach(AddressOf File.Delete)
    End Sub

    ' Raises Timer1.Tick, as the timer does every 4000 ms.
    Private Shared Sub Scan(form As Form1)
        ' OnTick is protected, hence the reflection; it runs the Tick handler on the calling
        ' thread, so the list is already updated when Scan returns, with no 4000 ms wait.
        GetType(Timer).GetMethod("OnTick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form.Timer1, {EventArgs.Empty})
    End Sub

    Private Shared Function Listed(form As Form1) As List(Of String)
        ' Items are compared without trailing spaces, so the assertions match on port name and
        ' mark only.
        Return form.ListView1.Items.Cast(Of ListViewItem).Select(Function(item) item.Text.TrimEnd()).ToList()
    End Function

    Private Shared Function Marked(list As List(Of String)) As IEnumerable(Of String)
        ' A " (NY)" suffix is how the list marks a port as new.
        Return list.Where(Function(port) port.EndsWith(" (NY)"))
    End Function

    ' Form1 shown as the program shows it, and disposed on this thread again.
    Private Shared Sub WithShownForm(test As Action(Of Form1))
        Dim form As New Form1
        Try
            ' Showing before the test runs lets the form set itself up as at start.
            form.Show()
            test(form)
        Finally
            form.NotifyIcon1.Dispose() ' Mono's NotifyIcon ignores its container, so Form1's Dispose leaves it
            form.Dispose()
        End Try
    End Sub

    Private Shared Sub AssertHeightFitsTheList(form As Form1)
        ' The form is expected to be 35 pixels taller than its items, e.g. 3 items of 17 pixels
        ' give 17 * 3 + 35 = 86.
        Dim itemHeight = form.ListView1.Items(0).GetBounds(ItemBoundsPortion.Entire).Height
        Assert.Equal(itemHeight * form.ListView1.Items.Count + 35, form.Height)
    End Sub

    <Fact>
    Public Sub StartListsThePortsPresent_CloseOnlyHides_ExitEndsTheProgram()
        ' The program runs its own entry point and message loop on this thread, so every later
        ' read or action on the form goes through Invoke.
        Dim program As New Threading.Thread(Sub() GetType(Form1).Assembly.EntryPoint.Invoke(Nothing, {New String() {}}))
        program.Start()
        Dim form As Form1 = Nothing
        ' Waits up to 100 * 100 ms, about 10 s, for the window; if it never opens, form stays
        ' Nothing and the Invoke below fails.
        For wait = 1 To 100
            form = Application.OpenForms.OfType(Of Form1).FirstOrDefault()
            If form IsNot Nothing Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Dim list As List(Of String) = Nothing
        form.Invoke(New MethodInvoker(Sub() list = Listed(form)))
        Assert.Equal("Comlist", form.Text)
        ' At start every present port counts as new, and both sides are sorted because the list's
        ' natural order differs from ordinal order.
        Assert.Equal(IO.Ports.SerialPort.GetPortNames().OrderBy(Function(port) port).Select(Function(port) port & " (NY)"), list.OrderBy(Function(port) port))
        Assert.True(form.NotifyIcon1.Visible)

        form.Invoke(New MethodInvoker(AddressOf form.Close))
        Assert.False(form.Visible)
        Assert.True(form.Timer1.Enabled)
        ' Join returning False within 500 ms shows the program thread is still running after
        ' Close.
        Assert.False(program.Join(500), "closing the window ended the program")
        Dim logOff As New FormClosingEventArgs(CloseReason.WindowsShutDown, False)
        ' A shutdown-reason close is raised directly; it must leave Cancel False, or a log off
        ' would be blocked.
        form.Invoke(New MethodInvoker(Sub() GetType(Form).GetMethod("OnFormClosing", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form, {logOff})))
        Assert.False(logOff.Cancel, "a log off was cancelled")

        ' Exit with the window shown again, where a cancelled close would stop it.
        form.Invoke(New MethodInvoker(AddressOf form.ShowToolStripMenuItem.PerformClick))
        form.Invoke(New MethodInvoker(AddressOf form.ExitToolStripMenuItem.PerformClick))
        Assert.True(program.Join(10000), "Exit did not end the program")
        Assert.False(form.NotifyIcon1.Visible)
    End Sub

    <Fact>
    Public Sub ScanListsPortsInNaturalOrder_HeightFitsTheList()
        WithShownForm(
            Sub(form)
                Plug("/dev/ttyUSB10", "/dev/ttyUSB2")
                Scan(form)
                Dim list = Listed(form)
                ' Ordinally "ttyUSB10" sorts before "ttyUSB2", so this index range holds only
                ' under natural order; a missing USB2 gives -1 and fails too.
                Assert.InRange(list.IndexOf("/dev/ttyUSB2 (NY)"), 0, list.IndexOf("/dev/ttyUSB10 (NY)") - 1)
                AssertHeightFitsTheList(form)
            End Sub)
    End Sub

    <Fact>
    Public Sub NewPortIsMarked_InTheTrayText_AndTheBalloonShowsTheList()
        WithShownForm(
            Sub(form)
                Dim before = Listed(form).Count
                Plug("/dev/ttyUSB7")
                Scan(form)
                Dim list = Listed(form)
                Assert.Equal(before + 1, list.Count)
                Assert.Equal({"/dev/ttyUSB7 (NY)"}, Marked(list))
                ' The tray text holds the informational version, then "NY: " with the new port and
                ' a "!".
                Assert.Equal("Comlist Version: " & GetType(Form1).Assembly.GetCustomAttribute(Of AssemblyInformationalVersionAttribute).InformationalVersion & vbNewLine & "NY: /dev/ttyUSB7 (NY)!", form.NotifyIcon1.Text)
                ' Splitting on CR and LF with empties dropped must give exactly the listed lines.
                Assert.Equal(list, form.NotifyIcon1.BalloonTipText.Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries))
            End Sub)
    End Sub

    <Fact>
    Public Sub UnpluggedPortLeavesTheList_LastNewStaysMarked()
        WithShownForm(
            Sub(form)
                ' Both ports appear in the same scan, so both start marked.
                Plug("/dev/ttyUSB2", "/dev/ttyUSB10")
                Scan(form)
                Unplug("/dev/ttyUSB2")
                Scan(form)
                Dim list = Listed(form)
                Assert.DoesNotContain(list, Function(port) port.StartsWith("/dev/ttyUSB2"))
                ' After USB2 goes, the second scan keeps the mark on the remaining USB10.
                Assert.Equal({"/dev/ttyUSB10 (NY)"}, Marked(list))
                AssertHeightFitsTheList(form)
            End Sub)
    End Sub

    <Fact>
    Public Sub ScanWithTheSameNumberOfPortsLeavesTheList()
        WithShownForm(
            Sub(form)
                Plug("/dev/ttyUSB2")
                Scan(form)
                Dim before = Listed(form)
                ' One out and one in keeps the count the same, and the list stays as it was, still
                ' showing USB2 and no USB3.
                Unplug("/dev/ttyUSB2")
                Plug("/dev/ttyUSB3")
                Scan(form)
                Assert.Equal(before, Listed(form))
            End Sub)
    End Sub

    <Fact>
    Public Sub ShowBringsTheHiddenWindowBack()
        WithShownForm(
            Sub(form)
                ' Hidden first, so the menu item alone must restore visibility, normal state and
                ' the taskbar button.
                form.Hide()
                form.ShowToolStripMenuItem.PerformClick()
                Assert.True(form.Visible)
                Assert.Equal(FormWindowState.Normal, form.WindowState)
                Assert.True(form.ShowInTaskbar)
            End Sub)
    End Sub
End Class
