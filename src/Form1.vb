Imports System.IO.Ports
Public Class Form1
    Dim ComName As String = String.Empty
    Dim tekst As New List(Of String)
    Dim Pname As String = String.Empty

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing by the user only hides the window; the tray icon and timer keep running. Exit
        ' (Application.Exit) and a log off or shutdown let the close through, so the program ends.
        If e.CloseReason = CloseReason.ApplicationExitCall Or e.CloseReason = CloseReason.WindowsShutDown Then Exit Sub
        e.Cancel = True ' Cancel the quit
        Me.Hide() ' So form1 is not on the screen
        Me.ShowInTaskbar = False ' So your program is not shown in the taskbar
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Hide()
        ' The first scan runs at load, so the list does not wait for the first tick.
        Call timer1_tick() ' Timer1_tick = Hvad der skal ske i det langsomt tikkende ur. Dette er et sub ikke en event
    End Sub
    Private Sub timer1_tick()
        Dim PortNames As New List(Of String)
        For i As Integer = 0 To My.Computer.Ports.SerialPortNames.Count - 1
            PortNames.Add(My.Computer.Ports.SerialPortNames.Item(i))
        Next
        ' Only a change in the number of ports rebuilds the list. With an equal count the display
        ' stays as it is.
        If PortNames.Count > tekst.Count Then
            ' Something have been connected so more tokes is found
            Call SortList(PortNames)
            RichTextBox1.Clear()
            ListView1.Items.Clear()
            NotifyIcon1.Text = "Comlist"
            For Each PortName As String In PortNames
                Dim ny As Boolean = True
                ' On the first scan tekst is empty, so every port counts as new and Pname ends as
                ' the last port in sorted order.
                For Each ListedPortName As String In tekst
                    If ListedPortName = PortName Then ny = False : Exit For
                Next
                If ny Then
                    Pname = PortName
                    PortName = PortName & " (NY)"
                    NotifyIcon1.Text = "Comlist Version: " & Application.ProductVersion & vbNewLine & "NY: " & PortName & "!"
                End If
                PortName = PortName & vbCrLf
                RichTextBox1.AppendText(PortName)
                ListView1.Items.Add(PortName)

            Next
        ElseIf PortNames.Count < tekst.Count Then
            Call SortList(PortNames)
            ' Something have been disconnected so less tokes is found                                    
            RichTextBox1.Clear()
            ListView1.Items.Clear()
            NotifyIcon1.Text = "Comlist"
            For Each PortName As String In PortNames
                ' Pname keeps the port last marked new, so it stays marked after another port
                ' disconnects.
                If PortName = Pname Then
                    PortName = PortName & " (NY)"
                    NotifyIcon1.Text = "Comlist Version: " & Application.ProductVersion & vbNewLine & "NY: " & PortName & "!"
                End If
                PortName = PortName & vbCrLf
                RichTextBox1.AppendText(PortName)
                ListView1.Items.Add(PortName)
            Next
            ' With no port left there is no balloon below, so the stored list is emptied here.
            If PortNames.Count = 0 Then tekst = PortNames : ComName = RichTextBox1.Text
        End If
        ' Any text means the list holds at least one item, so Items(0) below exists.
        If RichTextBox1.Text <> ComName And RichTextBox1.TextLength > 0 Then
            ' Only if there is any change in the richtextbox1 show the ballontip
            NotifyIcon1.BalloonTipText = RichTextBox1.Text
            NotifyIcon1.ShowBalloonTip(2000)
            tekst = PortNames ' Updates the global varible count so it knows if any changes
            ComName = RichTextBox1.Text
            ' Ændre højde i form1 taget fra FormV 1
            Dim okpunkthøjde As Rectangle = ListView1.Items(0).GetBounds(ItemBoundsPortion.Entire)
            ' Form height is item height times item count plus 35, e.g. 4 items of 17 px give 103.
            Me.Height = okpunkthøjde.Height * ListView1.Items.Count + 35
        End If
    End Sub
    Private Sub SortList(ByRef portnames As List(Of String))
        ' The sort shit I made up so I can sort COM1 - COM10 - COM11
        ' and not COM1 - COM11 - COM2 - COM21 ... You get the idea :)

        For i As Integer = 0 To portnames.Count - 1
            ' Pad every digit run to 10 digits so a plain string sort gives natural order, e.g.
            ' "COM2" becomes "COM0000000002", which sorts before "COM0000000010" (from "COM10").
            portnames(i) = System.Text.RegularExpressions.Regex.Replace(portnames(i), "\d+", AddressOf padnumbers)
        Next
        portnames.Sort()
        For ii As Integer = 0 To portnames.Count - 1
            ' Strip the padding again. The lookbehind stops zeros after a digit being removed, and
            ' at least one digit always stays, so "COM0000000010" becomes "COM10".
            portnames(ii) = System.Text.RegularExpressions.Regex.Replace(portnames(ii), "(?<!\d)0+(\d+)", "$1")
        Next
    End Sub
    Private Function padnumbers(ByVal m As System.Text.RegularExpressions.Match) As String
        Return m.ToString.PadLeft(10, "0"c)
    End Function

    ''' <summary>
    ''' This handles Timer1.Tick, so the scan repeats every 4000 ms.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        timer1_tick()
    End Sub

    ''' <summary>
    ''' Restarting the timer postpones the next scan by a full interval after each list rebuild.
    ''' </summary>
    Private Sub RichTextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RichTextBox1.TextChanged
        Timer1.Stop()
        Timer1.Start()
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Me.ShowInTaskbar = True
        NotifyIcon1.Visible = False ' Takes the tray icon away here, not later on Mono's finalizer thread
        Application.Exit()
    End Sub

    Private Sub NotifyIcon1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon1.MouseClick
        ' Here is the links from the tray icon (NotifyIcon1)
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' If left click then show me my mini baloon tip (just a reminder of what ports there is installed)
            NotifyIcon1.ShowBalloonTip(2000)
        End If
    End Sub

    Private Sub ComlistByPerGalnefenPriritecToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComlistByPerGalnefenPriritecToolStripMenuItem.Click
        ' If the user do left click on the lable the program will send him to my website :)
        ' What you click the website will start :P
        Dim InternetLink As String = "http://www.priratix.dk/"
        System.Diagnostics.Process.Start(InternetLink)
    End Sub

    Private Sub ShowToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowToolStripMenuItem.Click
        ' Makes the form1 visible again

        Me.Show()
        Me.WindowState = FormWindowState.Normal
        Me.Activate()
        Me.ShowInTaskbar = True
    End Sub
    Private Sub Form1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
    End Sub
End Class
