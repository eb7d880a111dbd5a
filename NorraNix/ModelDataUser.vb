''' <summary>
''' Describes the data date shown to a user. It keeps a last-update string, a description, the date
''' as a string, as a Date and in a second string form, plus day, month and year strings and a
''' DiaDatos value. The class derives none of these from the others.
''' </summary>
Public Class ModelDataUser
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Only the first parameter is camel-cased. The rest match property names exactly, which works
    ''' because Me. selects the property.
    ''' </summary>
    Public Sub New(lastDateDataUpdate As String, DescriptionDateDataUser As String, DateDataUser As String, DateDataUserFormat As Date, DateDataUserFormat2 As String, DayDateDataUser As String, MonthDateDataUser As String, YearDateDataUser As String, DiaDatos As String)
        Me.LastDateDataUpdate = lastDateDataUpdate
        Me.DescriptionDateDataUser = DescriptionDateDataUser
        Me.DateDataUser = DateDataUser
        Me.DateDataUserFormat = DateDataUserFormat
        Me.DateDataUserFormat2 = DateDataUserFormat2
        Me.DayDateDataUser = DayDateDataUser
        Me.MonthDateDataUser = MonthDateDataUser
        Me.YearDateDataUser = YearDateDataUser
        Me.DiaDatos = DiaDatos
    End Sub

    Public Property LastDateDataUpdate As String
    Public Property DescriptionDateDataUser As String
    Public Property DateDataUser As String
    ''' <summary>
    ''' As a Date value type, this holds the Date default after the empty constructor, not Nothing.
    ''' </summary>
    Public Property DateDataUserFormat As Date
    Public Property DateDataUserFormat2 As String
    Public Property DayDateDataUser As String
    Public Property MonthDateDataUser As String
    Public Property YearDateDataUser As String
    Public Property DiaDatos As String
End Class
