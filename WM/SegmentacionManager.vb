''' <summary>
''' Reads segmentation records through one SegmentacionDAO held by a shared instance, returning an
''' id, a full object, or the result of a date check against LAST_MOD. The 4WM and 2WM shortcuts fix
''' the database name and go through getSegmentacionOficial. Every Try block here catches the
''' exception and rethrows it.
''' </summary>
Public Class SegmentacionManager

    Private segmentacionDAO As New SegmentacionDAO
    Private Shared FInstance As SegmentacionManager = Nothing

    ''' <summary>
    ''' Has no As clause, so it returns Object. The instance is created on the first read.
    ''' </summary>
    Public Shared ReadOnly Property Instance()
        Get
            If FInstance Is Nothing Then
                FInstance = New SegmentacionManager
            End If

            Return FInstance
        End Get
    End Property

    Public Function getSegmentacionOficial(ByVal dataBase As String, ByVal marca As String) As Integer
        Try
            Return segmentacionDAO.getSegmentacionOficial(dataBase, marca)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Shortcut for the fixed galvalia_2012 database; getSegmentacionOficial2WM does the same for
    ''' 2wm_2012.
    ''' </summary>
    Public Function getSegmentacionOficial4WM(ByVal marca As String) As Integer
        Try
            Return getSegmentacionOficial("galvalia_2012", marca)
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    Public Function getSegmentacionOficial2WM(ByVal marca As String) As Integer
        Try
            Return getSegmentacionOficial("2wm_2012", marca)
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    Public Function chequeoFechaSegmentacionOficial(ByVal fecha As DateTime, ByVal dataBase As String, ByVal marca As String) As Boolean
        Try

            Dim segmentacionOficial = segmentacionDAO.getSegmentacionOficialModel(dataBase, marca)
            ' A missing official segmentation counts as not current and returns False instead of
            ' throwing. Equal dates count as current.
            If segmentacionOficial IsNot Nothing AndAlso segmentacionOficial.LAST_MOD >= fecha Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Applies the same rule as chequeoFechaSegmentacionOficial, but looks the segmentation up by
    ''' idSeg through getSegmentacion.
    ''' </summary>
    Public Function chequeoFechaSegmentacion(ByVal fecha As DateTime, ByVal dataBase As String, ByVal idSeg As Integer) As Boolean
        Try

            ' idSeg must exist: a Nothing result would raise a NullReferenceException, which the
            ' handler rethrows.
            If segmentacionDAO.getSegmentacion(dataBase, idSeg).LAST_MOD >= fecha Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns the same object that chequeoFechaSegmentacion reads, so a caller that needs both can
    ''' fetch it once and compare LAST_MOD itself.
    ''' </summary>
    Public Function getSegmentacion(ByVal dataBase As String, ByVal idSeg As Integer) As Segmentacion
        Try
            Return segmentacionDAO.getSegmentacion(dataBase, idSeg)
        Catch ex As Exception
            Throw ex
        End Try

    End Function

End Class
