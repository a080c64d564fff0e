''' <summary>
''' Keeps text twice: Source holds it as given, and Display holds StringCodec.Format of it with no
''' arguments, computed once in the constructor. ToString returns Display, so later changes to
''' Source leave it unchanged.
''' </summary>
Class DisplayName
    Private displayValue As String

    Private sourceValue As String

    Public Property Display As String
        Get
            Return displayValue
        End Get
        Set(value As String)
            displayValue = value
        End Set
    End Property

    Public Property Source As String
        Get
            Return sourceValue
        End Get
        Set(value As String)
            sourceValue = value
        End Set
    End Property

    Public Sub New(ByVal text As String)
        Me.Source = text
        Me.Display = StringCodec.Format(text, New String() {})
    End Sub

    Public Overrides Function ToString() As String
        Return Me.Display
    End Function
End Class
