''' <summary>
''' Keeps a fixed in-memory list of user records built in the constructor and checks a name and
''' password against it. Find lower-cases and trims both inputs and compares them with each record
''' in list order. On the first match it copies that record's two factors into this instance and
''' publishes the instance through Globel.userInfo.
''' </summary>
Public Class userInformation
    Private Users As List(Of user)
    ''' <summary>
    ''' Both factors start at 1, so an instance that has never matched a user applies no scaling.
    ''' </summary>
    Private _hpdFactor As Decimal = 1
    Private _hphrFactor As Decimal = 1

    Public Sub New()

        Users = New List(Of user)
        Dim u As New user
        u.UserName = "pelvora"
        u.Password = "<password-1>"
        u.HPHR_Factor = 0.55D
        u.HPD_Factor = 0.42D
        Users.Add(u)

        u = New user
        u.UserName = "std1"
        u.Password = "<password-2>"
        u.HPHR_Factor = 0.6D
        u.HPD_Factor = 0.46D
        Users.Add(u)

        u = New user
        u.UserName = "company1"
        u.Password = "<password-3>"
        u.HPHR_Factor = 0.7D
        u.HPD_Factor = 0.5D
        Users.Add(u)


        u = New user
        u.UserName = "company2"
        u.Password = "<password-4>"
        u.HPHR_Factor = 0.78D
        u.HPD_Factor = 0.55D
        Users.Add(u)

        u = New user
        u.UserName = "company3"
        u.Password = "<password-5>"
        u.HPHR_Factor = 0.87D
        u.HPD_Factor = 0.63D
        Users.Add(u)


        u = New user
        u.UserName = ""
        u.Password = ""
        u.HPHR_Factor = 1
        u.HPD_Factor = 1
        Users.Add(u)

        ' u still refers to the object added just above, so these assignments change that entry,
        ' and the following Add puts the same object into the list a second time.
        u.UserName = "admin"
        u.Password = "<password-6>"
        u.HPHR_Factor = 1
        u.HPD_Factor = 1
        Users.Add(u)
    End Sub
    Public Function Find(ByVal userName As String, ByVal password As String) As Boolean

        Dim RetVal As Boolean = False

        For Each u In Users
            ' The inputs are lower-cased but the stored values are compared exactly, so an entry
            ' matches only if it is stored in lower case. A Nothing userName or password throws.
            If u.UserName = Trim(userName.ToLower) And u.Password = Trim(password.ToLower) Then
                HPD_Factor = u.HPD_Factor
                HPHR_Factor = u.HPHR_Factor
                RetVal = True
                Globel.userInfo = Me
                Exit For
            Else
                ' Each non-matching entry before a match resets both factors to 1, and the
                ' matching entry then overwrites them. If nothing matches, the factors end at 1
                ' and Globel.userInfo is left as it was.
                HPD_Factor = 1
                HPHR_Factor = 1
            End If
        Next

        Return RetVal
    End Function

    Friend Property HPD_Factor() As Decimal
        Get
            Return _hpdFactor
        End Get
        Set(ByVal Value As Decimal)
            _hpdFactor = Value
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


End Class
