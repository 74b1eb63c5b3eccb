''' <summary>
''' A list-box item that carries an ID with the text it shows.
''' </summary>
Public Class GenericIDValueList
    Public Sub New(ByVal ID As Integer, ByVal Text As String)
        _ListID = ID
        _ListText = Text
    End Sub

    Public ReadOnly Property ListID() As Integer
        Get
            Return _ListID
        End Get
    End Property
    Private _ListID As Integer

    Public ReadOnly Property ListText() As String
        Get
            Return _ListText
        End Get
    End Property
    Private _ListText As String

    Public Overrides Function ToString() As String
        Return _ListText
    End Function
End Class
