''' <summary>
''' Collection of text lines and nested collections, used for error lists and for the pages of a
''' protocol. Name carries the title of the collection.
''' </summary>
Public Class clsErrCol
    Private mItems As New ArrayList
    Private mName As String = ""

    Public Property Name() As String
        Get
            Return mName
        End Get
        Set(ByVal Value As String)
            mName = Value
        End Set
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            Return mItems.Count
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal index As Integer) As Object
        Get
            Return mItems(index)
        End Get
    End Property

    Public Sub Add(ByVal value As Object)
        mItems.Add(value)
    End Sub

    Public Sub AddString(ByVal text As String)
        mItems.Add(text)
    End Sub

    Public Sub AddCol(ByVal col As clsErrCol)
        mItems.Add(col)
    End Sub

    ''' <summary>
    ''' Adds every line of the list, each indented by the number of spaces that rand gives.
    ''' </summary>
    Public Sub AddRangeWithRand(ByVal list As ArrayList, ByVal rand As String)
        Dim vorne As New String(" "c, CInt(rand))
        For Each zl As Object In list
            mItems.Add(vorne & CStr(zl))
        Next
    End Sub

    Public Sub Clear()
        mItems.Clear()
    End Sub

    ''' <summary>
    ''' All lines, nested collections flattened in order.
    ''' </summary>
    Public Function GetLines() As ArrayList
        Dim lines As New ArrayList
        For Each o As Object In mItems
            If TypeOf o Is clsErrCol Then
                lines.AddRange(CType(o, clsErrCol).GetLines())
            Else
                lines.Add(CStr(o))
            End If
        Next
        Return lines
    End Function

    Public Function GetStringAll() As String
        Return String.Join(vbCrLf, CType(GetLines().ToArray(GetType(String)), String()))
    End Function

    ''' <summary>
    ''' Writes all lines to the file: a new file when neu is True, else appended. Returns Nothing,
    ''' or a collection with the error.
    ''' </summary>
    Public Function AddToFile(ByVal file As String, ByVal neu As Boolean) As clsErrCol
        Try
            Using sw As New System.IO.StreamWriter(file, Not neu)
                For Each zl As String In GetLines()
                    sw.WriteLine(zl)
                Next
            End Using
            Return Nothing
        Catch ex As Exception
            Dim err As New clsErrCol
            err.Name = "Fehler beim Schreiben der Datei " & file
            err.AddString(ex.Message)
            Return err
        End Try
    End Function
End Class
