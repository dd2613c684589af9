' Stands in for Scripting.Dictionary (COM Microsoft Scripting Runtime): a keyed store; reading a missing key adds it empty, as the COM one does.
Namespace Scripting
    Public Class Dictionary
        Implements IEnumerable
        Private ReadOnly d As New System.Collections.Generic.Dictionary(Of Object, Object)
        Default Public Property Item(ByVal key As Object) As Object
            Get
                If Not d.ContainsKey(key) Then d(key) = Nothing
                Return d(key)
            End Get
            Set(ByVal value As Object)
                d(key) = value
            End Set
        End Property
        Public Sub Add(ByVal key As Object, ByVal item As Object)
            d.Add(key, item)
        End Sub
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return d.Keys.GetEnumerator()
        End Function
    End Class
End Namespace
