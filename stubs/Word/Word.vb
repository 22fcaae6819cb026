' Stand-in for Microsoft.Office.Interop.Word (Word is a host program that can't be had here).
' Only the members msWord.GenerarWord calls. A template is read as plain text in which a bookmark
' named X stands as [X]; setting a bookmark's Range.Text writes the text in its place, and SaveAs
' writes the document's text (UTF-8) to the file, so the report can be read.
Imports System.IO
Imports System.Text

Namespace Global.Microsoft.Office.Interop.Word

    Public Class Application
        Public ReadOnly Property Documents As New Documents

        Private _visible As Boolean = False
        ''' <summary>Showing Word shows its saved documents with the viewer of the system.</summary>
        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value
                If value Then
                    For Each doc As Document In Documents.Abiertos
                        If doc.FullName <> "" Then
                            Try
                                Process.Start(doc.FullName)
                            Catch ex As Exception
                                ' No viewer for the document on this machine: it stays saved.
                            End Try
                        End If
                    Next
                End If
            End Set
        End Property

        Public Sub Quit(Optional SaveChanges As Object = Nothing)
            Documents.Abiertos.Clear()
        End Sub
    End Class

    Public Class Documents
        Friend ReadOnly Abiertos As New List(Of Document)

        Public Function Add(Optional Template As Object = Nothing) As Document
            Dim doc As New Document(If(Template Is Nothing, "", File.ReadAllText(CStr(Template), Encoding.UTF8)))
            Abiertos.Add(doc)
            Return doc
        End Function
    End Class

    Public Class Document
        Friend Texto As String
        Public ReadOnly Property Bookmarks As Bookmarks
        Public Property FullName As String = ""

        Friend Sub New(texto As String)
            Me.Texto = texto
            Bookmarks = New Bookmarks(Me)
        End Sub

        Public Sub SaveAs(FileName As Object)
            File.WriteAllText(CStr(FileName), Texto, Encoding.UTF8)
            FullName = CStr(FileName)
        End Sub

        Public Sub Close(Optional SaveChanges As Object = Nothing)
        End Sub
    End Class

    Public Class Bookmarks
        Private ReadOnly documento As Document

        Friend Sub New(documento As Document)
            Me.documento = documento
        End Sub

        Public Function Exists(Name As String) As Boolean
            Return documento.Texto.Contains("[" & Name & "]")
        End Function

        Default Public ReadOnly Property Item(Index As Object) As Bookmark
            Get
                If Not Exists(CStr(Index)) Then Throw New ArgumentException("El marcador no existe: " & CStr(Index))
                Return New Bookmark(documento, CStr(Index))
            End Get
        End Property
    End Class

    Public Class Bookmark
        Public ReadOnly Property Range As Range

        Friend Sub New(documento As Document, nombre As String)
            Range = New Range(documento, nombre)
        End Sub
    End Class

    Public Class Range
        Private ReadOnly documento As Document
        Private ReadOnly marca As String
        Private _texto As String = ""

        Friend Sub New(documento As Document, nombre As String)
            Me.documento = documento
            marca = "[" & nombre & "]"
        End Sub

        Public Property Text As String
            Get
                Return _texto
            End Get
            Set(value As String)
                _texto = value
                documento.Texto = documento.Texto.Replace(marca, value)
            End Set
        End Property
    End Class

End Namespace
