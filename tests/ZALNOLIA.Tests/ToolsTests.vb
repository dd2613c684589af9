Imports System.Linq

''' <summary>Jobs of the main window's tool buttons: device language manager, gauge selection, program settings, tray, closing.</summary>
Public Class ToolsTests
    ''' <summary>Runs action on every tick of a UI timer (it fires inside a modal loop too) until it returns True.</summary>
    Private Shared Sub Every(action As Func(Of Boolean))
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               t.Stop()
                               If Not action() Then t.Start()
                           End Sub
        t.Start()
    End Sub

    Private Shared Function Top() As Form
        Return Application.OpenForms(Application.OpenForms.Count - 1)
    End Function

    ''' <summary>Once a message box is on top: its text into said, then OK.</summary>
    Private Shared Sub AnswerMessage(said As List(Of String))
        Every(Function()
                  Dim m = Top()
                  If Not m.GetType().Name = "MessageBoxForm" Then Return False
                  said.Add(m.Controls.OfType(Of Label)().Select(Function(l) l.Text).FirstOrDefault() & "")
                  m.Controls.OfType(Of Button)().First().PerformClick()
                  Return True
              End Function)
    End Sub

    ''' <summary>Port closed (the test's own cleanup) and the main window closed.</summary>
    Private Shared Sub Release(main As frmMain)
        main.SerialPortOne.Close()
        main.Close()
    End Sub

    <Fact>
    Public Sub GaugeSelectionSavesTheVisibleGaugesAndTheMonitorShowsOnlyThose()
        Dim xml = Application.StartupPath & "/J33Y01A.xml", saved = File.ReadAllText(xml)
        Try
            Ui.Run(Sub()
                       StartDevice("509-J")
                       Dim main = OpenMainWindow("509-J")
                       Dim said As New List(Of String)
                       Every(Function()
                                 Dim g = TryCast(Top(), frmGaugeSelect)
                                 If g Is Nothing Then Return False
                                 Assert.True(g.chkGF.Checked)
                                 g.chkGF.Checked = False
                                 AnswerMessage(said)
                                 g.cmdOK.PerformClick()
                                 g.cmdCancel.PerformClick()
                                 Return True
                             End Function)
                       main.btnGaugeSelection.PerformClick()
                       Assert.Equal(1, said.Count)
                       Assert.Equal("False", Text.RegularExpressions.Regex.Match(File.ReadAllText(xml), "<name>GF</name>[\s\S]*?<visible>(\w+)").Groups(1).Value)
                       main.btnConnect.PerformClick()
                       main.btnStartSoftware.PerformClick()
                       Pump(500)
                       Dim monitor = Application.OpenForms.OfType(Of frmMonitor)().Single()
                       Assert.False(monitor.gbx_GF.Visible)
                       Assert.True(monitor.gbx_GVPU.Visible)
                       monitor.Close()
                       Release(main)
                   End Sub)
        Finally
            File.WriteAllText(xml, saved)
        End Try
    End Sub
End Class
