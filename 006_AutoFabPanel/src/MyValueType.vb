''' <summary>
''' Integer codes for CheckTextBox: Sstring, Iinteger, Ddouble and Ddate (1 to 4) choose the
''' expected input, while Pass (999), Empty (-999) and ErrValue (-99999) are its results, all
''' outside 1 to 4 so a result never matches a type code.
''' </summary>
Public Class MyValueType
    Public Shared ReadOnly Property Empty() As Integer
        Get
            Return -999
        End Get
    End Property

    Public Shared ReadOnly Property ErrValue() As Integer
        Get
            Return -99999
        End Get
    End Property

    Public Shared ReadOnly Property Sstring() As Integer
        Get
            Return 1
        End Get
    End Property

    Public Shared ReadOnly Property Iinteger() As Integer
        Get
            Return 2
        End Get
    End Property

    Public Shared ReadOnly Property Ddouble() As Integer
        Get
            Return 3
        End Get
    End Property

    Public Shared ReadOnly Property Ddate() As Integer
        Get
            Return 4
        End Get
    End Property

    Public Shared ReadOnly Property Pass() As Integer
        Get
            Return 999
        End Get
    End Property

End Class
