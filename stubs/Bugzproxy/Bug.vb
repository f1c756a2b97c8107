' Replacement for the Bugzproxy library's Bug: a bug that Product.CreateBug filed.
Public Class Bug

    Private ReadOnly mId As Integer

    Friend Sub New(ByVal id As Integer)
        mId = id
    End Sub

    Public ReadOnly Property Id() As Integer
        Get
            Return mId
        End Get
    End Property

End Class
