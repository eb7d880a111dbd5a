''' <summary>
''' Holds date information about the user's data in one DateTime field and several string fields,
''' each behind a plain getter and setter with no checks or conversion. Setting one property never
''' updates another, so related values stay consistent only if each is set.
''' </summary>
Public Class DataUser
    Private _lastDateDataUpdate As String
    Private _DescriptionDateDataUser As String
    Private _DateDataUser As String
    ''' <summary>
    ''' This is the only field typed as DateTime, and the class converts nothing between it and the
    ''' string forms. Until it is set it holds DateTime.MinValue, because DateTime is a value type,
    ''' while the string fields start as Nothing.
    ''' </summary>
    Private _DateDataUserFormat As DateTime
    Private _DateDataUserFormat2 As String
    ''' <summary>
    ''' Day, month and year are separate strings that are set on their own. Nothing here derives
    ''' them from DateDataUser or DateDataUserFormat.
    ''' </summary>
    Private _DayDateDataUser As String
    Private _MonthDateDataUser As String
    Private _YearDateDataUser As String
    Private _DiaDatos As String

    Public Property lastDateDataUpdate As String
        Get
            Return _lastDateDataUpdate
        End Get
        Set(value As String)
            _lastDateDataUpdate = value
        End Set
    End Property

    Public Property DescriptionDateDataUser As String
        Get
            Return _DescriptionDateDataUser
        End Get
        Set(value As String)
            _DescriptionDateDataUser = value
        End Set
    End Property

    Public Property DateDataUser As String
        Get
            Return _DateDataUser
        End Get
        Set(value As String)
            _DateDataUser = value
        End Set
    End Property

    Public Property DateDataUserFormat As DateTime
        Get
            Return _DateDataUserFormat
        End Get
        Set(value As DateTime)
            _DateDataUserFormat = value
        End Set
    End Property

    Public Property DateDataUserFormat2 As String
        Get
            Return _DateDataUserFormat2
        End Get
        Set(value As String)
            _DateDataUserFormat2 = value
        End Set
    End Property

    Public Property DayDateDataUser As String
        Get
            Return _DayDateDataUser
        End Get
        Set(value As String)
            _DayDateDataUser = value
        End Set
    End Property

    Public Property MonthDateDataUser As String
        Get
            Return _MonthDateDataUser
        End Get
        Set(value As String)
            _MonthDateDataUser = value
        End Set
    End Property

    Public Property YearDateDataUser As String
        Get
            Return _YearDateDataUser
        End Get
        Set(value As String)
            _YearDateDataUser = value
        End Set
    End Property

    Public Property DiaDatos As String
        Get
            Return _DiaDatos
        End Get
        Set(value As String)
            _DiaDatos = value
        End Set
    End Property
End Class
