Imports System.Net
Imports System.IO

''' <summary>
''' Fetches a list of servers from a web service when the form loads and fills the combo box with
''' entries split at the first pipe of each line. The Connect button and a double-click on the list
''' take the same path: there must be a selection, then a modal password dialog must return OK.
''' After that, the chosen entry's ItemData and Name are copied into modFunctions and the form
''' closes.
''' </summary>
Public Class frmInternetServer

    Dim internetServer As New Mylist

    Private Sub frmServerList_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer
        Dim mosq As Integer
        ' The query string carries the loginClient operation and the company id, and the response
        ' is read as plain text, one server per line.
        Dim getRequest As WebRequest = WebRequest.Create("http://" & webServer & "?operation=loginClient&company_id=" & company_id)
        Dim myProxy As WebProxy = New WebProxy("myproxy", 80)
        myProxy.BypassProxyOnLocal = True

        getRequest.Proxy = myProxy
        ' The default web proxy is assigned last, so it replaces the proxy set just above.
        getRequest.Proxy = WebRequest.DefaultWebProxy

        ' Get the response object.
        Dim getResponse As WebResponse = Nothing
        Dim reader As StreamReader = Nothing
        Try
        getResponse = getRequest.GetResponse()

        ' Get the output stream from the response and 
        ' construct a stream reader over that socket stream.
        Dim recvStream As Stream = getResponse.GetResponseStream()
        reader = New StreamReader(recvStream)

        Dim lineOfServer As String = ""
        btnConnect.Enabled = True
        While lineOfServer IsNot Nothing
            i += 1
            lineOfServer = reader.ReadLine

            If lineOfServer IsNot Nothing Then
                mosq = InStr(lineOfServer, "|")
                If mosq > 0 Then
                    cmbServerList.Items.Add(New Mylist(lineOfServer.Substring(0, mosq - 1), lineOfServer.Substring(mosq, lineOfServer.Length - mosq)))
                End If
            End If

        End While
        Catch ex As WebException
        Finally
            If reader IsNot Nothing Then reader.Close()
            If getResponse IsNot Nothing Then getResponse.Close()
        End Try
        ' An empty list, whether from a failed request or no parsable lines, leaves Connect
        ' disabled.
        If cmbServerList.Items.Count = 0 Then
            btnConnect.Enabled = False
        End If

    End Sub
    Private Sub btnConnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConnect.Click
        If cmbServerList.SelectedIndex <> -1 Then
            callConnect()
        End If
    End Sub

    Private Sub cmbServerList_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbServerList.DoubleClick
        If cmbServerList.SelectedIndex <> -1 Then
            callConnect()
        End If
    End Sub
    Private Sub callConnect()
        Dim frmNetwork As New frmNetworkPassword()
        Dim n As DialogResult

        n = frmNetwork.ShowDialog()
        ' The result is already held in n, so the dialog can be disposed before it is checked.
        frmNetwork.Dispose()
        If n = System.Windows.Forms.DialogResult.OK Then
            connectToServer()
        End If
    End Sub
    Private Sub connectToServer()
        Try
            internetServer = CType(cmbServerList.Items(cmbServerList.SelectedIndex), Mylist)
            modFunctions.internetComputerIP = internetServer.ItemData
            modFunctions.internetComputerName = internetServer.Name
        Catch ex As Net.Sockets.SocketException

        End Try
        ' Reached whether or not the copy succeeded.
        Me.Close()
    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub
End Class
