''' <summary>
''' Pairs a display name with a string value. ToString returns only the name, so a list control
''' showing these objects displays the name while ItemData carries the value; both start empty.
''' </summary>
Public Class Mylist
    Dim sName As String = ""
    Dim iID As String = ""
    Public Sub New()

    End Sub
    Public Sub New(ByVal Name As String, ByVal ID As String)
        sName = Name
        iID = ID
    End Sub
    Public Property Name() As String
        Get
            Return sName
        End Get
        Set(ByVal Value As String)
            sName = Value
        End Set
    End Property
    Public Property ItemData() As String
        Get
            Return iID
        End Get
        Set(ByVal value As String)
            iID = value
        End Set
    End Property
    Public Overrides Function ToString() As String
        Return sName
    End Function
End Class
