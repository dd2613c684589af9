' Stands in for Microsoft.Office.Interop.Word (the Word host): a document that keeps its text, font and pictures in memory.
Namespace Microsoft.Office.Interop.Word
    Public Class Application
        Public Visible As Boolean
        Public ReadOnly Documents As New Documents
    End Class
    Public Class ApplicationClass
        Inherits Application
    End Class
    Public Class Documents
        Inherits List(Of Document)
        Public Overloads Function Add() As Document
            Dim doc As New DocumentClass
            MyBase.Add(doc)
            Return doc
        End Function
    End Class
    Public Class Document
        Friend Text As String = ""
        Public ReadOnly InlineShapes As New InlineShapes
        Friend ReadOnly Font As New Font
        Public Function Range(Optional ByVal start As Integer = -1, Optional ByVal [end] As Integer = -1) As Range
            Return New Range With {.Doc = Me, .Start = If(start < 0, 0, start), .[End] = If([end] < 0, Text.Length, [end])}
        End Function
    End Class
    Public Class DocumentClass
        Inherits Document
    End Class
    Public Class InlineShapes
        Inherits List(Of String)
        Public Sub AddPicture(ByVal fileName As String, ByVal LinkToFile As Object, ByVal SaveWithDocument As Object)
            Add(fileName)
        End Sub
    End Class
    Public Class Range
        Friend Doc As Document, Start, [End] As Integer
        Public Sub InsertAfter(ByVal s As String)
            Doc.Text = Doc.Text.Insert([End], s)
        End Sub
        Public ReadOnly Property Font As Font
            Get
                ' Each Range returns the document's single Font, so a setting made through any
                ' range covers the whole document, whereas in Word it covers only that range.
                Return Doc.Font
            End Get
        End Property
    End Class
    Public Class Font
        Public Name As String, Size As Single, Bold As Boolean
    End Class
End Namespace
