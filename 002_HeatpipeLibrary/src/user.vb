''' <summary>
''' Holds one login record: a user name, a password and two decimal pricing factors. userInformation
''' builds a fixed list of these records and copies the factors of a matching entry. The class
''' itself is a plain property holder with no validation.
''' </summary>
Friend Class user

    Private _userName As String
    Private _password As String
    Private _hphrFactor As Decimal
    Private _hpdFactor As Decimal

    Friend Property UserName() As String
        Get
            Return _userName
        End Get
        Set(ByVal Value As String)
            _userName = Value
        End Set
    End Property

    Friend Property Password() As String
        Get
            Return _password
        End Get
        Set(ByVal Value As String)
            _password = Value
        End Set
    End Property

    Friend Property HPHR_Factor() As Decimal
        Get
            Return _hphrFactor
        End Get
        Set(ByVal Value As Decimal)
            _hphrFactor = Value
        End Set
    End Property

    Friend Property HPD_Factor() As Decimal
        Get
            Return _hpdFactor
        End Get
        Set(ByVal Value As Decimal)
            _hpdFactor = Value
        End Set
    End Property

End Class
